Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports Xunit
Imports AcadApp = Autodesk.AutoCAD.ApplicationServices.Application

' Drives FormSONDAGEM (002) the way the user does: the command through the host runner, the
' buttons by PerformClick on the shown form, the message boxes answered by Dialogs and the open
' dialog by OpenDialog below. Every file lives in a temp folder.
Public Class SondagemTests
    Implements IDisposable

    Private ReadOnly Dir As String = Path.Combine(Path.GetTempPath(), "sondagem-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly Dat As String = Path.Combine(Dir, "sond.dat")

    ''' <summary>
    ''' xUnit builds a new instance for each Fact, so this runs before every test and each test gets
    ''' its own folder and an empty Seen list.
    ''' </summary>
    Public Sub New()
        Directory.CreateDirectory(Dir)
        ' Mono's file dialog opens on the desktop folder and stops on a message when it is missing.
        Environment.SetEnvironmentVariable("XDG_DESKTOP_DIR", Dir)
        ' Start returns at once when the watcher already runs, so only one watcher exists per
        ' process; with Answer "Yes" every message box gets its Yes button pressed, and a box
        ' without a Yes button is closed.
        Dialogs.Start()
        Dialogs.Answer = "Yes"
        ' The watcher thread appends to Seen under this same lock, so clearing it needs the lock
        ' too.
        SyncLock Dialogs.Seen
            Dialogs.Seen.Clear()
        End SyncLock
    End Sub

    ''' <summary>
    ''' Forms a test left open are disposed before the folder is deleted; ToList takes a copy
    ''' because disposing a form removes it from OpenForms during the loop.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        For Each f In Application.OpenForms.Cast(Of Form)().ToList()
            f.Dispose()
        Next
        Directory.Delete(Dir, True)
    End Sub

    ' Dat file as the caller leaves it: line 1 the firm, line 2 the code digit and the log file.
    Private Function OpenForm(nome As String, log As String) As Object
        File.WriteAllText(Dat, nome & vbCrLf & "9" & log & vbCrLf)
        ' USERS4 tells the form where the dat file is; USERS2 points at a reference file in the
        ' same temp folder, which the save test later counts lines in.
        AcadApp.SetSystemVariable("USERS4", Dat)
        AcadApp.SetSystemVariable("USERS2", Path.Combine(Dir, "ref.txt"))
        ' The form type is looked up by name in the assembly that holds ClassSONDAGEM and built
        ' with its parameterless constructor.
        Dim t = GetType(SONDAGEM.ClassSONDAGEM).Assembly.GetType("SONDAGEM.FormSONDAGEM")
        Dim f As Form = CType(Activator.CreateInstance(t), Form)
        ' The form is shown so that its Load runs and its controls get handles, which Focus and
        ' the Leave handlers need. It is returned as Object so that callers reach its controls by
        ' late binding.
        f.Show()
        Return f
    End Function

    ''' <summary>
    ''' Fills one blow row and presses CMDOK; the blow test shows that a row with an existing depth
    ''' replaces that row and that rows are kept sorted by depth.
    ''' </summary>
    Private Shared Sub Row(f As Object, prof As String, go1 As String, ca1 As String, go2 As String, ca2 As String)
        f.TXTPROFS.Text = prof : f.TXTGO1S.Text = go1 : f.TXTCA1S.Text = ca1
        f.TXTGO2S.Text = go2 : f.TXTCA2S.Text = ca2
        f.CMDOK.PerformClick()
    End Sub

    ' A layer as typed: depths, the materials picked in order (Tab moves through the combos,
    ' so each one's Leave runs), then the description.
    ' (BELSANEX: the three one-line boxes take the lines of texto split at "|".)
    Private Shared Sub Layer(f As Object, p1 As String, p2 As String, texto As String, ParamArray materiais() As Integer)
        f.TXTPROF1S.Text = p1 : f.TXTPROF2S.Text = p2
        ' Materials go into the combos in this order, so at most four can be given; a fifth would
        ' index past the array.
        Dim combos() As Object = {f.ComboBox1, f.ComboBox2, f.ComboBox3, f.ComboBox4}
        For n = 0 To materiais.Length - 1
            ' Each combo is focused before it is set, so moving the focus to the next combo or to
            ' the description runs the previous combo's Leave.
            combos(n).Focus()
            combos(n).SelectedIndex = materiais(n)
        Next
        ' Which description box is visible decides the layout. In the three-box case texto needs
        ' at least two "|"; for example "LIMITE DA SONDAGEM||" splits into the text and two empty
        ' lines.
        If f.TXTTEXTO.Visible Then
            f.TXTTEXTO.Focus()
            f.TXTTEXTO.Text = texto
        Else
            f.TXTTEXTO1.Focus()
            Dim linhas = texto.Split("|"c)
            f.TXTTEXTO1.Text = linhas(0) : f.TXTTEXTO2.Text = linhas(1) : f.TXTTEXTO3.Text = linhas(2)
        End If
        f.CMDOKM.PerformClick()
    End Sub

    ''' <summary>
    ''' Returns the entries of a ListBox as strings; anything other than a ListBox fails in the
    ''' cast.
    ''' </summary>
    Private Shared Function Items(list As Object) As String()
        Return CType(list, ListBox).Items.Cast(Of Object)().Select(Function(x) CStr(x)).ToArray()
    End Function

    <Fact>
    Public Sub CommandOpensTheFormFromTheDatFile_AndSairWrites9()
        File.WriteAllText(Dat, "EMPRESA" & vbCrLf & "1" & vbCrLf)
        Dim caption As String = Nothing, modelo As String = Nothing
        ' The command runs on this thread through the host runner, so the form has to be found and
        ' driven from a background thread.
        Dim watcher As New Thread(
            Sub()
                Dim f As Form = Nothing
                ' Polls up to 300 times at 100 ms, about 30 s. If no form shows up, the thread
                ' returns and the asserts fail on Nothing.
                For n = 1 To 300
                    Thread.Sleep(100)
                    ' Drivable makes sure Invoke below runs on the form's own UI thread and not on
                    ' this watcher.
                    f = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(x) x.Name = "FormSONDAGEM" AndAlso Dialogs.Drivable(x))
                    If f IsNot Nothing Then Exit For
                Next
                If f Is Nothing Then Return
                ' The caption and the model combo are read on the UI thread before Sair is
                ' pressed, because after the click the form is gone.
                f.Invoke(New MethodInvoker(Sub()
                                               Try
                                                   caption = f.Text
                                                   modelo = CType(f, Object).ComboBox0.Text
                                                   CType(f, Object).CMDSAIR.PerformClick()
                                               Finally
                                                   ' The form is closed even when reading or clicking
                                                   ' throws, so that the runner is not left waiting on
                                                   ' an open form.
                                                   If f.Visible Then f.Close()
                                               End Try
                                           End Sub))
            End Sub) With {.IsBackground = True}
        watcher.Start()
        Dim dll = GetType(SONDAGEM.ClassSONDAGEM).Assembly.Location
        ' The extra setting passes USERS4 to the host, so the command finds the same dat file the
        ' test wrote.
        HostRunner.Program.Run(dll, "SONDAGEM", New String() {}, New String() {"USERS4=" & Dat})
        Assert.Equal("EMPRESA * SONDAGEM * (FW80)", caption)
        Assert.Equal("MODELO-1", modelo)
        Assert.Equal("EMPRESA" & vbCrLf & "9" & vbCrLf, File.ReadAllText(Dat))
    End Sub

    <Fact>
    Public Sub BlowRowsAreSortedUpdatedAndDeleted()
        Dim f = OpenForm("EMPRESA", "")
        f.CMDFR2.PerformClick()
        ' Four rows go in, two of them at depth 02.00. The later one (7/8 blows) replaces the
        ' first, so three rows remain, ordered 01.00, 02.00, 03.00, with blow counts shown as two
        ' digits.
        Row(f, "02.00", "3", "15", "4", "15")
        Row(f, "01.00", "1", "15", "2", "15")
        Row(f, "03.00", "5", "15", "", "")
        Row(f, "02.00", "7", "15", "8", "15")
        Assert.Equal(3, Items(f.LBGOLPES).Length)
        Assert.StartsWith("02.00    07    15       08    15", Items(f.LBGOLPES)(1))
        ' Selecting a row loads its values back into the input boxes.
        f.LBGOLPES.SelectedIndex = 0
        Assert.Equal("01.00", f.TXTPROFS.Text)
        ' CMDDEL removes the selected row (01.00), so 02.00 and 03.00 move up to indices 0 and 1.
        f.CMDDEL.PerformClick()
        Assert.Equal(2, Items(f.LBGOLPES).Length)
        Assert.StartsWith("02.00", Items(f.LBGOLPES)(0))
        Assert.StartsWith("03.00", Items(f.LBGOLPES)(1))
        ' Moving the focus to TXTGO1S runs TXTPROFS's Leave, which turns "4,5" into "04.50": a
        ' comma is accepted as the decimal mark and the value is padded to two digits on each
        ' side.
        f.TXTPROFS.Focus() : f.TXTPROFS.Text = "4,5" : f.TXTGO1S.Focus()
        Assert.Equal("04.50", f.TXTPROFS.Text)
    End Sub

    <Fact>
    Public Sub LayersAdd_SelectLoadsTheBoxes_DelRemovesTheSelectedOne()
        Dim f = OpenForm("EMPRESA", "")
        f.CMDFR3.PerformClick()
        ' Material indices 1 and 3 show up as ATERRO and AREIA1 once reloaded, and the two combos
        ' left unpicked read NENHUM.
        Layer(f, "00.00", "01.50", "ATERRO ARENOSO", 1, 3)
        Layer(f, "01.50", "04.00", "ARGILA MOLE", 2)
        Layer(f, "04.00", "05.00", "ATERRO", 1, 3)
        Dim lista = Items(f.LBMATERIAL)
        Assert.Equal(3, lista.Length)
        ' The second layer picked only index 2, so its list line shows ARGILA followed by NENHUM.
        Assert.Contains("  ARGILA   NENHUM", lista(1))
        ' The last add emptied the boxes, which held the materials of the layer selected now.
        f.LBMATERIAL.SelectedIndex = 0
        Assert.Equal("00.00", f.TXTPROF1S.Text)
        Assert.Equal("01.50", f.TXTPROF2S.Text)
        Assert.Equal({"ATERRO", "AREIA1", "NENHUM", "NENHUM"}, {f.ComboBox1.Text, f.ComboBox2.Text, f.ComboBox3.Text, f.ComboBox4.Text})
        Assert.Equal("ATERRO ARENOSO", f.TXTTEXTO.Text)
        ' CMDDELM removes the selected layer and clears the description box that held it.
        f.CMDDELM.PerformClick()
        Assert.Equal("", f.TXTTEXTO.Text)
        lista = Items(f.LBMATERIAL)
        Assert.Equal(2, lista.Length)
        Assert.StartsWith("01.50 04.00", lista(0))
    End Sub

    ' Answers the next open-file dialog with the given path, as a person typing it and pressing Open
    ' (again while the dialog stays open: the first one of a run may still be loading its folder).
    Private Shared Sub OpenDialog(file As String)
        ' Private instance members of the file dialog classes are reached by reflection, so these
        ' flags are needed.
        Dim flags = BindingFlags.NonPublic Or BindingFlags.Instance
        ' The click that opens the dialog does not return until the dialog closes, so this thread
        ' must be started before that click.
        Dim watcher As New Thread(
            Sub()
                Dim answered = False
                ' Polls up to 100 times at 200 ms, about 20 s.
                For n = 1 To 100
                    Thread.Sleep(200)
                    Dim d = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(x) x.GetType().Name = "DialogForm" AndAlso Dialogs.Drivable(x))
                    ' Once an answer has gone in and no dialog is left, the job is done; before
                    ' that, a missing dialog only means it has not appeared yet.
                    If d Is Nothing AndAlso answered Then Return
                    If d Is Nothing Then Continue For
                    Try
                        ' The dialog form's private owner field holds the FileDialog. Its
                        ' file-name combo is set and its Open handler is called on the UI thread,
                        ' as if a person pressed Open.
                        Dim owner = d.GetType().GetField("owner", flags).GetValue(d)
                        d.Invoke(New MethodInvoker(
                            Sub()
                                CType(GetType(FileDialog).GetField("fileNameComboBox", flags).GetValue(owner), ComboBox).Text = file
                                GetType(FileDialog).GetMethod("OnClickOpenSaveButton", flags).Invoke(owner, {Nothing, EventArgs.Empty})
                            End Sub))
                        ' answered is set only when the Invoke returned without throwing; any
                        ' exception is swallowed and the next pass tries again.
                        answered = True
                    Catch ex As Exception
                    End Try
                Next
                ' Still open: cancel it, so that the test fails instead of waiting.
                For Each d In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.GetType().Name = "DialogForm").ToList()
                    Try
                        d.Invoke(New MethodInvoker(AddressOf d.Close))
                    Catch ex As Exception
                    End Try
                Next
            End Sub) With {.IsBackground = True}
        watcher.Start()
    End Sub

    ''' <summary>
    ''' Fills every header box except the second and third readings (TXTHOFS2/3, TXTNAFS2/3), so the
    ''' round trip also covers empty boxes. ComboBox0 index 1 is what the tests see saved as
    ''' MODELO-2.
    ''' </summary>
    Private Shared Sub FillHeader(f As Object)
        f.TXTREFE.Text = "0012" : f.TXTCLIE.Text = "CONSTRUTORA ALFA" : f.TXTENDR.Text = "RUA DAS FLORES 10"
        f.TXTBCES.Text = "CENTRO/CAMPINAS/SP" : f.TXTNFUR.Text = "SP-01" : f.TXTDIMA.Text = "01/03/2024"
        f.TXTDTMA.Text = "02/03/2024" : f.TXTCOT1.Text = "101.50" : f.TXTENGE.Text = "2.00"
        f.TXTNAIN.Text = "3.20" : f.TXTNAINDH.Text = "01/03/2024 10:00" : f.TXTNAFI.Text = "SECO"
        f.TXTNAFIDH.Text = "02/03/2024 17:00" : f.TXTDENU.Text = "07" : f.TXTDEST.Text = "JOAO"
        f.TXTELC1.Text = "5" : f.TXTELC2.Text = "12" : f.TXTELC3.Text = "20" : f.TXTDATAFS.Text = "02/03/2024"
        f.TXTHOFS1.Text = "17:00" : f.TXTNAFS1.Text = "3.10" : f.TXTHOFS4.Text = "17:30" : f.TXTNAFS4.Text = "3.00"
        f.TXTCOMEN.Text = "FURO ENCERRADO"
        f.ComboBox0.SelectedIndex = 1
    End Sub

    ''' <summary>
    ''' These are the header controls that Snapshot compares, in a fixed order.
    ''' </summary>
    Private Shared ReadOnly Boxes() As String = {"TXTREFE", "TXTCLIE", "TXTENDR", "TXTBCES", "ComboBox0", "TXTNFUR", "TXTDIMA", "TXTDTMA",
        "TXTCOT1", "TXTENGE", "TXTNAIN", "TXTNAINDH", "TXTNAFI", "TXTNAFIDH", "TXTDENU", "TXTDEST", "TXTELC1", "TXTELC2", "TXTELC3",
        "TXTDATAFS", "TXTHOFS1", "TXTNAFS1", "TXTHOFS2", "TXTNAFS2", "TXTHOFS3", "TXTNAFS3", "TXTHOFS4", "TXTNAFS4", "TXTCOMEN"}

    ''' <summary>
    ''' Header texts are joined with "|", then blow rows and layer rows are each added after "#".
    ''' Find searches nested containers, and (0) throws when a name is not on the form.
    ''' </summary>
    Private Shared Function Snapshot(f As Form) As String
        Dim o As Object = f
        Return String.Join("|", Boxes.Select(Function(n) f.Controls.Find(n, True)(0).Text)) & "#" &
            String.Join("|", Items(o.LBGOLPES)) & "#" & String.Join("|", Items(o.LBMATERIAL))
    End Function

    <Fact>
    Public Sub SaveThenAbrirReadsBackTheSameLog()
        Dim log = Path.Combine(Dir, "0012-SP-01.txt")
        ' The reference file starts with four lines; after saving it must hold eight.
        File.WriteAllText(Path.Combine(Dir, "ref.txt"), "0001" & vbCrLf & "OUTRO" & vbCrLf & "RUA B" & vbCrLf & "SANTOS/SP" & vbCrLf)
        Dim f = OpenForm("EMPRESA", log)
        FillHeader(f)
        f.CMDFR2.PerformClick()
        Row(f, "01.00", "2", "15", "3", "15")
        Row(f, "02.00", "4", "15", "", "")
        Row(f, "03.00", "12", "15", "15", "15")
        f.CMDFR3.PerformClick()
        Layer(f, "00.00", "01.80", "ATERRO", 1)
        Layer(f, "01.80", "03.45", "ARGILA SILTOSA", 2, 5)
        ' This snapshot of the filled form is compared with what Abrir later loads into a new
        ' form.
        Dim antes = Snapshot(f)
        f.CMDSALVARDADOS.PerformClick()
        Dim texto = File.ReadAllLines(log)
        ' Lines are checked at fixed positions: index 4 holds the model, 24 the layer count and 27
        ' the second layer. There the two depths are followed by four material names, each padded
        ' to eight columns; index 5 was saved as SILTE1.
        Assert.Equal("MODELO DE RELATORIO.....MODELO-2", texto(4))
        Assert.Equal("    2[CAMADAS]", texto(24))
        Assert.Equal("01.80   03.45   ARGILA  SILTE1  NENHUM  NENHUM", texto(27))
        ' Report SP-01 also records the client in the reference file (USERS2).
        Assert.Equal(8, File.ReadAllLines(Path.Combine(Dir, "ref.txt")).Length)
        ' The second form opens with no log in the dat file, so Abrir has to get its file from the
        ' dialog.
        f.Close()

        Dim g = OpenForm("EMPRESA", "")
        ' The dialog answer is set up before the click that blocks on the dialog.
        OpenDialog(log)
        g.CMDABRIRDADOS.PerformClick()
        Assert.Equal(antes, Snapshot(g))
        ' After loading, FRMSONDAGEM's text shows the path of the opened file.
        Assert.Equal(log, g.FRMSONDAGEM.Text)
        g.CMDSALVARDADOS.PerformClick()
        ' Saving the loaded data again must give the same lines, so load and save agree line for
        ' line.
        Assert.Equal(texto, File.ReadAllLines(log))
    End Sub

    <Fact>
    Public Sub Belsanex_KeepsTheThreeDescriptionLinesOfALayer()
        Dim log = Path.Combine(Dir, "geo.txt")
        Dim f = OpenForm("BELSANEX", log)
        f.CMDFR3.PerformClick()
        Layer(f, "00.00", "02.00", "ARGILA ARENOSA|POUCO COMPACTA|CINZA", 2, 3)
        ' Both depths are 02.00, and the two empty parts after "||" become empty second and third
        ' lines.
        Layer(f, "02.00", "02.00", "LIMITE DA SONDAGEM||", 0)
        f.CMDSALVARDADOS.PerformClick()
        f.Close()

        Dim g = OpenForm("BELSANEX", "")
        OpenDialog(log)
        g.CMDABRIRDADOS.PerformClick()
        ' CMDFR3 is pressed before the layer list is used, as in the other layer tests.
        g.CMDFR3.PerformClick()
        g.LBMATERIAL.SelectedIndex = 0
        Assert.Equal({"ARGILA ARENOSA", "POUCO COMPACTA", "CINZA"}, {g.TXTTEXTO1.Text, g.TXTTEXTO2.Text, g.TXTTEXTO3.Text})
        g.LBMATERIAL.SelectedIndex = 1
        Assert.Equal("LIMITE DA SONDAGEM", g.TXTTEXTO1.Text)
    End Sub

    <Fact>
    Public Sub DesenharRefusesAnIncompleteLog_ThenSavesAndWrites1()
        Dim log = Path.Combine(Dir, "des.txt")
        Dim f = OpenForm("EMPRESA", log)
        FillHeader(f)
        ' Every header box is filled except TXTDEST, so the draw check stops on the missing name:
        ' the message is recorded, the form stays shown and the dat file keeps code 9.
        f.TXTNFUR.Text = "SP-02"
        f.TXTDEST.Text = ""
        f.CMDDESENHAR.PerformClick()
        Assert.Contains("*** Informe o Nome do Desenhista. ***", Dialogs.Seen)
        Assert.True(CType(f, Form).Visible)
        Assert.Equal("EMPRESA" & vbCrLf & "9" & log & vbCrLf, File.ReadAllText(Dat))

        f.TXTDEST.Text = "JOAO"
        f.CMDDESENHAR.PerformClick()
        Assert.Contains("Deseja SALVAR ?", Dialogs.Seen)
        Assert.True(File.Exists(log))
        Assert.Equal("MODELO-2", AcadApp.GetSystemVariable("USERS5"))
        Assert.Equal("EMPRESA" & vbCrLf & "1" & log & vbCrLf, File.ReadAllText(Dat))
        Assert.False(CType(f, Form).Visible)
    End Sub

    <Fact>
    Public Sub VideoWrites8()
        Dim f = OpenForm("EMPRESA", "")
        f.CMDVIDEO.PerformClick()
        Assert.Equal("EMPRESA" & vbCrLf & "8" & vbCrLf, File.ReadAllText(Dat))
    End Sub
End Class
