' The command 5MEMORIALINCRA and its form, the vertex editor, .MEM files,
' the cloud records (FORMBD) and the dialogs the Lisp functions open.
Imports System.Globalization
Imports System.Text

Public Class FormTests

    Private Shared Sub NewMachine()
        Registry.CurrentUser.CreateSubKey("Software").DeleteSubKeyTree("Valnero", False)
    End Sub

    Private Shared Function Plugin() As String
        Return GetType(ClassMEMORIALINCRA).Assembly.Location
    End Function

    ' On a new machine (no key) the command opens the form and a request button stores its code
    ' and the form data, and closes the form; the next opening shows the data and SAIR writes code 0.
    <Fact>
    Public Sub CommandOpensFormAndButtonSavesRequest()
        NewMachine()
        Dim title As String = Nothing, imovel As String = Nothing
        Drive(Sub()
                  Dim f = Shown(Of FormMEMORIALINCRA)()
                  title = Read(f, Function() f.Text)
                  OnUi(f, Sub() Ctl(Of TextBox)(f, "TXTIMOVEL").Text = "Sitio Palmeiras")
                  Click(f, "CMDIMPORTARPONTOS")
              End Sub,
              Sub() Call New ClassMEMORIALINCRA().NewCmd1())
        Assert.Contains("MEMORIAL", title)
        Assert.Equal(21, RegValue("VXTIPO"))
        Assert.Equal("Sitio Palmeiras", RegValue("X02"))
        Drive(Sub()
                  Dim f = Shown(Of FormMEMORIALINCRA)()
                  imovel = Read(f, Function() Ctl(Of TextBox)(f, "TXTIMOVEL").Text)
                  Click(f, "CMDSAIR")
              End Sub,
              Sub() Call New ClassMEMORIALINCRA().NewCmd1())
        Assert.Equal("Sitio Palmeiras", imovel)
        Assert.Equal(0, RegValue("VXTIPO"))
    End Sub

    ' The vertex grid edits go back to the form (first vertex copied to the closing one, an
    ' invalid point code refused); QUADROS ANALITICOS converts UTM to geographic and computes the
    ' local-plane (SGL) area and perimeter of a 100 m square, stored with the vertex records.
    <Fact>
    Public Sub VertexEditorAndGeodesyOfKnownSquare()
        SquareKey().Close()
        Dialogs.Seen.Clear()
        Drive(Sub()
                  Dim f = Shown(Of FormMEMORIALINCRA)()
                  Click(f, "CMDEDITAR")
                  Dim ed = Shown(Of FormEDITARVERTICES)()
                  OnUi(ed, Sub()
                               Dim g = FindGrid(ed)
                               Assert.Equal(4, g.Rows.Count)
                               TypeIn(g, 0, 1, "ABCDE-M-1")
                           End Sub)
                  Post(ed, Sub() SaveButton(ed).PerformClick())
                  WaitUntil(Function() Dialogs.Seen.Any(Function(s) s.Contains("PONTO")), "invalid point message")
                  OnUi(ed, Sub()
                               Dim g = FindGrid(ed)
                               TypeIn(g, 0, 1, "ABCD-M-0009")
                               TypeIn(g, 0, 14, "Rio Canoas")
                               SaveButton(ed).PerformClick()
                           End Sub)
                  WaitUntil(Function() Not ed.Visible, "editor closed")
                  Click(f, "CMDQUADROANALITICO")
              End Sub,
              Sub() Call New ClassMEMORIALINCRA().NewCmd1())
        Assert.Equal(4, RegValue("VXTIPO"))
        Dim first = CStr(RegValue("X200")).Split(";"c)
        Dim closing = CStr(RegValue("X204")).Split(";"c)
        Assert.Equal("ABCD-M-0009", first(1))
        Assert.Equal("ABCD-M-0009", closing(1))
        Assert.Equal("Rio Canoas", closing(9))
        ' Vertex 2 (500100, 7000000): 27°07'20.89070" S, 50°59'56.36758" W (SIRGAS 2000).
        Dim second = CStr(RegValue("X201")).Split(";"c)
        Assert.Equal(20.8907, Seconds(second(11)), 3)
        Assert.Equal(56.36758, Seconds(second(12)), 3)
        Assert.StartsWith("27°07'", second(11))
        Assert.StartsWith("50°59'", second(12))
        ' Local plane: 10008.32 m2, 1.0008 ha, perimeter 400.17 m (ground distances of the UTM square).
        Assert.Equal(10008.32, Double.Parse(CStr(RegValue("X85")), CultureInfo.InvariantCulture), 1)
        Assert.Equal("1.0008", RegValue("X86"))
        Assert.Equal(400.17, Double.Parse(CStr(RegValue("X87")), CultureInfo.InvariantCulture), 1)

        ' A 100.42 m by 100 m rectangle whose north side lies on the equator: the equator corners
        ' are at latitude 0, the south corners keep their sign in the local plane (vertex 2's side
        ' runs north), and the area is rounded once, to 10050.35 (rounded first to 10050.355 it
        ' would become 10050.36).
        SquareKey({({"500000", "9999900"}), ({"500100.42", "9999900"}), ({"500100.42", "10000000"}), ({"500000", "10000000"})}).Close()
        Drive(Sub() Click(Shown(Of FormMEMORIALINCRA)(), "CMDQUADROANALITICO"),
              Sub() Call New ClassMEMORIALINCRA().NewCmd1())
        Assert.Equal("0°00'00,00000"" S", CStr(RegValue("X202")).Split(";"c)(11))
        Assert.Equal("0°00'00""", CStr(RegValue("X201")).Split(";"c)(27))
        Assert.Equal(10050.35, Double.Parse(CStr(RegValue("X85")), CultureInfo.InvariantCulture), 2)

        ' First vertex at 503623.18 E, where the convergence is 0'59.9998": shown with three
        ' decimals it rounds up to a full minute, which is carried.
        SquareKey({({"503623.18", "7000000"}), ({"503723.18", "7000000"}), ({"503723.18", "7000100"}), ({"503623.18", "7000100"})}).Close()
        Drive(Sub() Click(Shown(Of FormMEMORIALINCRA)(), "CMDQUADROANALITICO"),
              Sub() Call New ClassMEMORIALINCRA().NewCmd1())
        Assert.StartsWith("-0°1'00", CStr(RegValue("X55")))
    End Sub

    ' A .MEM file of each format (one line per vertex, one line per field, the old format) is
    ' opened through the file dialog and saved back in the current format; the council prefix
    ' stored with the registration number goes back to its own box. A cancelled save writes nothing.
    <Theory>
    <InlineData("00**INCRA")>
    <InlineData("00**")>
    <InlineData("01-")>
    Public Sub MemFileOpenedAndSavedBack(format As String)
        NewKey().Close()
        Dim dir = TempDir()
        Dim input = Path.Combine(dir, "in.MEM"), output = Path.Combine(dir, "out.MEM")
        File.WriteAllLines(input, MemLines(format))
        Dim imovel As String = Nothing, council As String = Nothing, number As String = Nothing, count As Integer
        Drive(Sub()
                  Dim f = Shown(Of FormMEMORIALINCRA)()
                  Click(f, "CMDABRIRDADOS")
                  AnswerFileDialog(f, "OpenFileDialog1", input)
                  WaitUntil(Function() Read(f, Function() Ctl(Of TextBox)(f, "TXTIMOVEL").Text) <> "", "file read")
                  OnUi(f, Sub()
                              imovel = Ctl(Of TextBox)(f, "TXTIMOVEL").Text
                              council = Ctl(Of ComboBox)(f, "ComboBox2").Text
                              number = Ctl(Of TextBox)(f, "TXTCREA").Text
                              count = Ctl(Of ListBox)(f, "LBPONTOS").Items.Count
                          End Sub)
                  Click(f, "CMDSALVARDADOS")
                  AnswerFileDialog(f, "SaveFileDialog1", Nothing)
                  Click(f, "CMDSALVARDADOS")
                  AnswerFileDialog(f, "SaveFileDialog1", output)
                  WaitUntil(Function() File.Exists(output) AndAlso Dialogs.Seen.Any(Function(m) m.Contains("GRAVADADOS")), "file saved")
                  Click(f, "CMDSAIR")
              End Sub,
              Sub() Call New ClassMEMORIALINCRA().NewCmd1())
        Assert.Equal("Fazenda Alfa", imovel)
        Assert.Equal("CFTA", council)
        Assert.Equal("12345", number)
        Assert.Equal(2, count)
        Assert.Equal(MemLines(format), File.ReadAllLines(input))
        Dim saved = File.ReadAllLines(output)
        Assert.Equal("00**INCRA", saved(0))
        Assert.Contains("02-Fazenda Alfa", saved)
        Assert.Contains("73-CFTA12345", saved)
        Dim vertices = saved.Where(Function(l) l.StartsWith("20") AndAlso l.EndsWith(";*")).ToArray()
        Assert.Equal(2, vertices.Length)
        Assert.Contains(";22-ABCD-M-0002;", vertices(1))
        Assert.Contains(";26-7000100;", vertices(1))
    End Sub

    ' Opening: Cancel keeps the registry, a general memorial is refused, and a file whose vertex
    ' count is not a number stops there without keeping the file number from the next opening.
    <Fact>
    Public Sub MemFileOpenCancelledRefusedOrBadVertexCount()
        NewKey("YHH01", "1").Close()
        Dim dir = TempDir()
        Dim geral = Path.Combine(dir, "geral.MEM"), curto = Path.Combine(dir, "curto.MEM"), bom = Path.Combine(dir, "bom.MEM")
        File.WriteAllLines(geral, {"00**GERAL", "01-", "02-Fazenda Geral"})
        File.WriteAllLines(curto, MemLines("00**INCRA").Take(20).Select(Function(l) l.Replace("Alfa", "Curta")).Concat({"20-dois"}))
        File.WriteAllLines(bom, MemLines("00**INCRA"))
        Dim kept As Object = Nothing, refused As String = Nothing
        Drive(Sub()
                  Dim f = Shown(Of FormMEMORIALINCRA)()
                  Dim imovel = Function() Read(f, Function() Ctl(Of TextBox)(f, "TXTIMOVEL").Text)
                  Click(f, "CMDABRIRDADOS")
                  AnswerFileDialog(f, "OpenFileDialog1", Nothing)
                  Threading.Thread.Sleep(300)
                  kept = RegValue("YHH01")
                  Click(f, "CMDABRIRDADOS")
                  AnswerFileDialog(f, "OpenFileDialog1", geral)
                  WaitUntil(Function() Dialogs.Seen.Any(Function(m) m.Contains("MEMORIAL GERAL")), "general memorial refused")
                  refused = imovel()
                  Click(f, "CMDABRIRDADOS")
                  AnswerFileDialog(f, "OpenFileDialog1", curto)
                  WaitUntil(Function() imovel() = "Fazenda Curta", "short file read")
                  Click(f, "CMDABRIRDADOS")
                  AnswerFileDialog(f, "OpenFileDialog1", bom)
                  WaitUntil(Function() imovel() = "Fazenda Alfa", "next file read")
                  Click(f, "CMDSAIR")
              End Sub,
              Sub() Call New ClassMEMORIALINCRA().NewCmd1())
        Assert.Equal("1", kept)
        Assert.Equal("", refused)
    End Sub

    Private Shared Function MemLines(format As String) As List(Of String)
        Dim l As New List(Of String)
        Dim head = {"02-Fazenda Alfa", "03-Joao Lima", "04-Lages", "05-SC", "06-Lages", "07-555"}
        Dim trailer = Function(first As Integer, last As Integer) Enumerable.Range(first, last - first + 1).Select(
            Function(n) n & "-" & If(n = 57, "3", If(n = 71, "Maria Reis", If(n = 73, "CFTA12345", If(n = 74, "ART9", If(n >= 61 AndAlso n <= 65, "2", ""))))))
        Dim pts = {({"1", "ABCD-M-0001", "500000", "7000000"}), ({"2", "ABCD-M-0002", "500000", "7000100"})}
        Select Case format
            Case "00**INCRA"
                l.Add("00**INCRA") : l.Add("01-COD1") : l.AddRange(head)
                l.AddRange({"08-CERT", "09-123", "10-", "11-51", "12-2000", "13-A1", "14-M-Marco", "15-S", "16-", "17-CNS1", "18-INC1", "19-1", "20-2"})
                For i = 0 To 1
                    Dim p = pts(i)
                    Dim v = {"21-" & p(0), "22-" & p(1), "23-100.00", "23A-", "23B-", "24-", "25-" & p(2), "26-" & p(3), "27-", "28-Estrada"}.Concat(
                        Enumerable.Range(29, 22).Select(Function(n) n & "-" & If(n = 34, "100", "")))
                    l.Add("20" & i & ";" & String.Join(";", v) & ";*")
                Next
                l.AddRange(trailer(51, 90))
            Case "00**"
                l.Add("00**") : l.Add("01-COD1") : l.AddRange(head)
                l.AddRange({"08-CERT", "09-123", "10-", "11-51", "12-2000", "13-A1", "14-M-Marco", "15-S", "16-", "17-CNS1", "18-INC1", "19-1", "20-2"})
                For Each p In pts
                    l.AddRange({"21-" & p(0), "22-" & p(1), "23-" & "100.00".PadRight(17), "24-", "25-" & p(2), "26-" & p(3), "27-", "28-Estrada"})
                    l.AddRange(Enumerable.Range(29, 22).Select(Function(n) n & "-" & If(n = 34, "100", "")))
                Next
                l.AddRange(trailer(51, 90))
            Case Else
                l.Add("01-COD1") : l.AddRange(head) : l.AddRange({"11-51", "12-2000", "13-A1", "19-1", "20-2"})
                For Each p In pts
                    l.AddRange({"21-" & p(0), "22-" & p(1), "23-" & "100.00".PadRight(17), "24-", "25-" & p(2), "26-" & p(3), "27-", "28-Estrada", "29-", "30-", "31-"})
                Next
                l.AddRange({"41-", "42-", "43-", "44-"})
                l.AddRange(trailer(51, 55)) : l.AddRange({"56-", "57-3", "58-", "59-", "60-2", "61-2 0"}) : l.AddRange(trailer(71, 74))
        End Select
        Return l
    End Function

    ' A record saved, listed, loaded, exported to the form and deleted through FORMBD against
    ' the cloud records stand-in; without a licence the records go to the shared trial partition.
    <Fact>
    Public Sub CloudRecordThroughFormBD()
        NewKey().Close()
        Using k = Registry.CurrentUser.CreateSubKey("Software\VALNERO")
            k.DeleteValue("IDEV", False)
        End Using
        Dim url = WebStandIn.Server.Start()
        WebStandIn.Redirect.Install(url)
        Dialogs.Seen.Clear()
        Dim loaded As String = Nothing, exported As String = Nothing
        Drive(Sub()
                  Dim f = Shown(Of FormMEMORIALINCRA)()
                  Click(f, "CMDBDIM")
                  Dim bd = Shown(Of FORMBD)()
                  OnUi(bd, Sub()
                               Ctl(Of Button)(bd, "BTNINCLUIR").PerformClick()
                               Ctl(Of TextBox)(bd, "TXTImovel").Text = "Fazenda Beta"
                               Ctl(Of TextBox)(bd, "TXTMunicipio").Text = "Curitibanos"
                               Ctl(Of TextBox)(bd, "TXTEstado").Text = "SC"
                           End Sub)
                  Click(bd, "BTNSALVAR")
                  Dim list = Ctl(Of ListBox)(bd, "LBXIM")
                  WaitUntil(Function() Read(bd, Function() list.Items.Count) = 1, "record listed")
                  OnUi(bd, Sub()
                               Ctl(Of Button)(bd, "BTNINCLUIR").PerformClick()
                               list.SelectedIndex = 0
                               loaded = Ctl(Of TextBox)(bd, "TXTMunicipio").Text
                           End Sub)
                  Click(bd, "BTNEXP")
                  WaitUntil(Function() Read(f, Function() Ctl(Of TextBox)(f, "TXTIMOVEL").Text) = "Fazenda Beta", "record exported")
                  exported = Read(f, Function() Ctl(Of TextBox)(f, "TXTMUNICIPIO").Text)
                  Click(f, "CMDBDIM")
                  WaitUntil(Function() Forms().OfType(Of FORMBD)().Any(Function(x) x IsNot bd AndAlso Dialogs.Drivable(x)), "second dialog")
                  bd = Forms().OfType(Of FORMBD)().First(Function(x) x IsNot bd AndAlso Dialogs.Drivable(x))
                  list = Ctl(Of ListBox)(bd, "LBXIM")
                  WaitUntil(Function() Read(bd, Function() list.Items.Count) = 1, "record listed again")
                  OnUi(bd, Sub() list.SelectedIndex = 0)
                  Click(bd, "BTNEXCLUIR")
                  WaitUntil(Function() Read(bd, Function() list.Items.Count) = 0, "record deleted")
                  WaitUntil(Function() Dialogs.Seen.Any(Function(m) m.Contains("exclu")), "delete message")
                  Click(bd, "BTNVOLTAR")
                  WaitUntil(Function() Not bd.Visible, "dialog closed")
                  Click(f, "CMDSAIR")
              End Sub,
              Sub() Call New ClassMEMORIALINCRA().NewCmd1())
        Assert.Contains(Dialogs.Seen, Function(m) m.Contains("VERSÃO DE TESTES"))
        Assert.Equal("Curitibanos", loaded)
        Assert.Equal("Curitibanos", exported)
        Dim paths = WebStandIn.Server.Log.Select(Function(r) r.Method & " " & r.Host & r.Path).ToList()
        Assert.Contains("PUT cadastro-api.example/api/imoveis/0", paths)
        Assert.Contains("GET cadastro-api.example/api/imoveis/00000000000", paths)
        Assert.Contains(paths, Function(p) p.StartsWith("DELETE cadastro-api.example/api/imoveis/"))
        Using client As New Net.WebClient()
            Assert.Equal("[]", client.DownloadString("https://cadastro-api.example/api/imoveis/00000000000"))
        End Using
    End Sub

    ' ATUALIZAR DESENHO with no vertices says so and keeps the form open; with vertices it
    ' stores its request code with the vertex records (block handles included) and closes.
    <Fact>
    Public Sub AtualizarDesenhoWithAndWithoutVertices()
        NewKey().Close()
        Dialogs.Seen.Clear()
        Drive(Sub()
                  Dim f = Shown(Of FormMEMORIALINCRA)()
                  Click(f, "CMDATUALDES")
                  WaitUntil(Function() Dialogs.Seen.Any(Function(m) m.Contains("vertices")), "no-vertex message")
                  Assert.True(Read(f, Function() f.Visible))
                  Click(f, "CMDSAIR")
              End Sub,
              Sub() Call New ClassMEMORIALINCRA().NewCmd1())
        Assert.Equal(0, RegValue("VXTIPO"))

        SquareKey().Close()
        Drive(Sub() Click(Shown(Of FormMEMORIALINCRA)(), "CMDATUALDES"),
              Sub() Call New ClassMEMORIALINCRA().NewCmd1())
        Assert.Equal(111, RegValue("VXTIPO"))
        Assert.Equal("1F3", CStr(RegValue("X203")).Split(";"c)(20))
    End Sub

    ' FCRIDIGITAL returns the kind of code typed (2 = SIGEF) and the code, trimmed.
    <Fact>
    Public Sub RiDigitalReturnsCodeTyped()
        Dim result As Object = Nothing
        Drive(Sub()
                  Dim f = Shown(Of FormRIDIGITAL)()
                  OnUi(f, Sub() Ctl(Of TextBox)(f, "TXTCODSIGEF").Text = " 0163e50d-40bb-449c " & vbCrLf)
                  Click(f, "BTCONSULTAR2")
              End Sub,
              Sub() result = New ClassMEMORIALINCRA().FCRIDIGITAL(Args("C:\\TOPO")))
        Assert.Equal(New Object() {2, "0163e50d-40bb-449c"}, Values(result))
    End Sub

    ' FCPARCELA starts the SIGEF lookup program with the code, CPF and password, each quoted;
    ' with no parcel files it reports the parcel as not found, and once the three .csv files are
    ' there it offers the import and returns the code.
    <Fact>
    Public Sub ParcelaSigefStartsLookupAndReturnsCode()
        Dim drv = TempDir() & "/"
        CopyProgram(drv & "SIGEF", "CONSULTASIGEF.EXE")
        Dialogs.Seen.Clear()
        Dim code = "0163e50d-40bb", result As Object = Nothing
        Drive(Sub()
                  Dim f = Shown(Of FormPARCELASIGEF)()
                  OnUi(f, Sub()
                              Ctl(Of TextBox)(f, "TXTCODIGO").Text = code
                              Ctl(Of TextBox)(f, "TXTCPF").Text = "123"
                              Ctl(Of TextBox)(f, "TXTSENHA").Text = "a b""c"
                          End Sub)
                  Click(f, "BTCONSULTAR")
                  WaitUntil(Function() Dialogs.Seen.Any(Function(m) m.Contains("NÃO ENCONTARADA")), "not found message")
                  For Each part In {"-informa", "-vertices", "-limites"}
                      File.WriteAllText(drv & "SIGEF/" & code & part & ".csv", "x")
                  Next
                  OnUi(f, Sub()
                              Ctl(Of TextBox)(f, "TXTCODIGO").Text = ""
                              Ctl(Of TextBox)(f, "TXTCODIGO").Text = code
                          End Sub)
                  Click(f, "BTIMPORTAR")
              End Sub,
              Sub() result = New ClassMEMORIALINCRA().FCPARCELA(Args(drv)))
        Assert.Equal({code & vbTab & "123" & vbTab & "a b""c"}, Logged(drv & "SIGEF", "CONSULTASIGEF"))
        Assert.Equal(New Object() {1, code}, Values(result))
    End Sub

    ' Types text into a cell as the user does (the editor keeps a cell in edit mode).
    Private Shared Sub TypeIn(g As DataGridView, row As Integer, col As Integer, text As String)
        g.CurrentCell = g.Rows(row).Cells(col)
        g.BeginEdit(True)
        g.EditingControl.Text = text
    End Sub

    Private Shared Function FindGrid(f As Form) As DataGridView
        Return All(f).OfType(Of DataGridView)().First()
    End Function

    Private Shared Function SaveButton(f As Form) As Button
        Return All(f).OfType(Of Button)().First(Function(b) b.Text = "SALVAR E VOLTAR")
    End Function

    Private Shared Function All(c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control)().SelectMany(Function(x) {x}.Concat(All(x)))
    End Function

    Private Shared Function Seconds(dms As String) As Double
        Dim s = dms.Substring(dms.IndexOf("'"c) + 1)
        Return Double.Parse(s.Substring(0, s.IndexOf(""""c)).Replace(",", "."), CultureInfo.InvariantCulture)
    End Function
End Class
