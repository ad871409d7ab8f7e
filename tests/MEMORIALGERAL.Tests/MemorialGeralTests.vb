Imports System.IO
Imports System.Reflection
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' MEMORIALGERAL: the plug-in command, the form and 006's vertex editor driven through
''' their own buttons, with the registry key HKCU\Software\Valnero\MEMORIALGERAL and .MEM files.
''' </summary>
Public Class MemorialGeralTests
    Implements IDisposable

    Private Const KEY As String = "Software\Valnero\MEMORIALGERAL"
    ''' <summary>
    ''' Each xUnit test gets a fresh instance of this class, so each test gets its own empty temp
    ''' folder for .MEM files, removed again in Dispose.
    ''' </summary>
    Private ReadOnly Dir As String = Path.Combine(Path.GetTempPath(), "mg-" & Guid.NewGuid().ToString("N"))

    ' A 110 m square whose vertex 0 lies at latitude -15.0123°, longitude -49.4567° (SIRGAS2000, UTM
    ' zone 22S, central meridian -51°); vertex 4 closes the parcel on vertex 0.
    Private Shared ReadOnly E As String() = {"665924.278", "665923.506", "666031.041", "666031.813", "665924.278"}
    ''' <summary>
    ''' Index 4 repeats index 0, so Seed writes a closed ring of five coordinate pairs, matching
    ''' VSXNPT = 5.
    ''' </summary>
    Private Shared ReadOnly N As String() = {"8339734.639", "8339623.999", "8339623.248", "8339733.888", "8339734.639"}

    ''' <summary>
    ''' Filled from two threads: the UI thread through the ThreadException handler, and the OnForm
    ''' watcher through its BeginInvoke callback. It is always touched under SyncLock Errors.
    ''' </summary>
    Private Shared ReadOnly Errors As New List(Of Exception)

    ''' <summary>
    ''' Runs once for the class. The handler records the exception and closes every form, so a modal
    ''' ShowDialog that the test is blocked on returns and NoErrors can fail the test.
    ''' </summary>
    Shared Sub New()
        ' An exception inside a window's event goes to the test instead of an error window.
        AddHandler Application.ThreadException, Sub(s, e)
                                                     SyncLock Errors
                                                         Errors.Add(e.Exception)
                                                     End SyncLock
                                                     CloseAll()
                                                 End Sub
    End Sub

    ''' <summary>
    ''' Errors is shared across tests, so it is cleared here. NoErrors then reports only exceptions
    ''' raised during the current test.
    ''' </summary>
    Public Sub New()
        Directory.CreateDirectory(Dir)
        Dialogs.Answer = "OK"
        Dialogs.Start()
        SyncLock Errors
            Errors.Clear()
        End SyncLock
    End Sub

    ''' <summary>
    ''' OpenForms is copied to a list first because closing forms changes the collection.
    ''' BeginInvoke posts each Close onto the form's own thread, so this can be called from the
    ''' watcher thread. Forms without a handle or already gone are skipped by the empty Catch.
    ''' </summary>
    Private Shared Sub CloseAll()
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            Try : f.BeginInvoke(New MethodInvoker(AddressOf f.Close)) : Catch : End Try
        Next
    End Sub

    Private Shared Sub NoErrors()
        SyncLock Errors
            Assert.Empty(Errors)
        End SyncLock
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Deletion failures, such as a file still held open, are ignored so cleanup never fails a
        ' test.
        Try : Directory.Delete(Dir, True) : Catch : End Try
    End Sub

    ''' <summary>What the CAD side leaves in the registry before it runs the command.</summary>
    Private Shared Sub Seed(tipo As Integer)
        ' With False, the call does not throw when the key is absent, so the key always starts
        ' with only the values below.
        Registry.CurrentUser.DeleteSubKeyTree(KEY, False)
        Using k = Registry.CurrentUser.CreateSubKey(KEY)
            k.SetValue("VSXIDE", "BRICSCAD") : k.SetValue("VSXIDEV", "24") : k.SetValue("VSXDRV", "/opt/cad")
            k.SetValue("VIXTIPO", tipo, RegistryValueKind.DWord)
            k.SetValue("VSXIMOVEL", "Sitio Boa Vista") : k.SetValue("VSXPROPRIETARIO", "Joao da Silva")
            k.SetValue("VSXMERIDIANO", "51") : k.SetValue("VSXHEMISFERIO", "S")
            k.SetValue("VSXNPT", 5, RegistryValueKind.DWord)
            For i = 0 To 4
                ' i Mod 4 + 1 gives 1, 2, 3, 4, 1: vertex 4 reuses vertex 0's number and point
                ' name, for example i = 4 gives "M-01".
                k.SetValue("VSXVERTICE" & i, CStr(i Mod 4 + 1))
                k.SetValue("VSXPONTO" & i, "M-0" & (i Mod 4 + 1))
                ' The first vertex has distance 0; each later vertex carries 110.64.
                k.SetValue("VSXDISTANCIA" & i, If(i = 0, "0", "110.64"))
                k.SetValue("VSXCOORDX" & i, E(i)) : k.SetValue("VSXCOORDY" & i, N(i))
                k.SetValue("VSXCONFRONTA" & i, "Estrada Municipal")
            Next
            k.SetValue("VSXRAIO2", "25.5") : k.SetValue("VSXCOMP2", "30.25")
            k.SetValue("VSXDATA", "14/12/2026") : k.SetValue("VSXAREAM2", "12238.50") : k.SetValue("VSXAREAHA", "1.2239")
            k.SetValue("VSX81", "Norte: Estrada Municipal") : k.SetValue("VSX82", "Sul: Rio Claro")
            k.SetValue("VSX83", "Leste: Fazenda Alegre") : k.SetValue("VSX84", "Oeste: Sitio Novo")
            k.SetValue("VSXNCDA", 3, RegistryValueKind.DWord) : k.SetValue("VSXNCDD", 2, RegistryValueKind.DWord)
            k.SetValue("VSXNCDC", 3, RegistryValueKind.DWord) : k.SetValue("VSXNCDG", 4, RegistryValueKind.DWord)
            k.SetValue("VSXIDATUM", 3, RegistryValueKind.DWord)
        End Using
    End Sub

    ''' <summary>
    ''' Show is non-modal, and DoEvents lets the form's Load work run before the test reads or sets
    ''' its controls.
    ''' </summary>
    Private Shared Function Open() As FormMEMORIALGERAL
        Dim f As New FormMEMORIALGERAL()
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    ''' <summary>
    ''' Runs act on the first visible form of that type (a modal window the code opens), after
    ''' settle ms (a file dialog sets itself up after it shows). If none shows within 30 s, closes
    ''' every open form so no test waits for a person.
    ''' </summary>
    Private Shared Sub OnForm(typeName As String, act As Action(Of Form), Optional settle As Integer = 0)
        ' A modal window blocks the test thread inside PerformClick or Run, so the watcher must be
        ' started before that call. It polls every 100 ms from a background thread.
        Dim t As New Thread(
            Sub()
                Dim limit = DateTime.Now.AddSeconds(30)
                Do While DateTime.Now < limit
                    Thread.Sleep(100)
                    Dim f As Form = Nothing
                    Try
                        ' Forms are matched by type-name string so that non-public dialog form
                        ' types can be found. Enumerating OpenForms off the UI thread can throw
                        ' while forms open or close, so the Catch just retries on the next poll.
                        f = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(x) x.GetType().Name = typeName AndAlso Dialogs.Drivable(x))
                    Catch
                        Continue Do
                    End Try
                    If f IsNot Nothing Then
                        Thread.Sleep(settle)
                        ' act runs on the form's UI thread. If it throws, the exception is
                        ' recorded and every form is closed, so the blocked modal call returns and
                        ' NoErrors fails instead of the test hanging.
                        f.BeginInvoke(New MethodInvoker(
                            Sub()
                                Try
                                    act(f)
                                Catch ex As Exception
                                    SyncLock Errors
                                        Errors.Add(ex)
                                    End SyncLock
                                    CloseAll()
                                End Try
                            End Sub))
                        ' Each OnForm call handles one window only, so a test arms a new watcher
                        ' for every dialog it expects.
                        Return
                    End If
                Loop
                CloseAll()
            End Sub) With {.IsBackground = True}
        t.Start()
    End Sub

    ''' <summary>Answers the next Open/Save file dialog with a path, or Cancel when path is Nothing.</summary>
    Private Shared Sub OnFileDialog(file As String)
        ' The dialog form's private "owner" field holds the FileDialog, whose private controls are
        ' then driven directly. The 1000 ms settle gives the dialog time to finish setting itself
        ' up.
        OnForm("DialogForm",
            Sub(f)
                Dim flags = BindingFlags.NonPublic Or BindingFlags.Instance
                Dim dlg = f.GetType().GetField("owner", flags).GetValue(f)
                If file Is Nothing Then
                    CType(GetType(FileDialog).GetField("cancelButton", flags).GetValue(dlg), Button).PerformClick()
                Else
                    ' The path is typed into the file-name box and the Open/Save button is
                    ' clicked, as a user would, so the dialog returns OK with that path.
                    CType(GetType(FileDialog).GetField("fileNameComboBox", flags).GetValue(dlg), ComboBox).Text = file
                    CType(GetType(FileDialog).GetField("openSaveButton", flags).GetValue(dlg), Button).PerformClick()
                End If
            End Sub, 1000)
    End Sub

    ''' <summary>
    ''' Depth-first and recursive, so controls inside panels or group boxes are found, each parent
    ''' before its children.
    ''' </summary>
    Private Shared Function FindAll(Of T As Control)(root As Control) As List(Of T)
        Dim found As New List(Of T)
        For Each c As Control In root.Controls
            If TypeOf c Is T Then found.Add(CType(c, T))
            found.AddRange(FindAll(Of T)(c))
        Next
        Return found
    End Function

    Private Shared Function Field(lines As String(), tag As String) As String
        ' Returns the text after the 3-character tag of the first matching line; for example
        ' "29-0.99993838" gives "0.99993838". First throws if no line carries the tag.
        Return lines.First(Function(l) l.StartsWith(tag)).Substring(3)
    End Function

    <Fact>
    Public Sub Command_opens_the_form_on_a_machine_without_the_key()
        ' Removing the key simulates a machine where the command has never run.
        Registry.CurrentUser.DeleteSubKeyTree(KEY, False)
        Dim title As String = Nothing
        ' Armed before Run because the command shows the form modally and Run returns only after
        ' CMDSAIR closes it.
        OnForm("FormMEMORIALGERAL", Sub(f)
                                        title = f.Text
                                        CType(f, FormMEMORIALGERAL).CMDSAIR.PerformClick()
                                    End Sub)
        HostRunner.Program.Run(GetType(ClassMEMORIALGERAL).Assembly.Location, "5MEMORIALGERAL", New String() {}, New String() {})

        NoErrors()
        Assert.EndsWith(" * (FW80)", title)
        Using k = Registry.CurrentUser.OpenSubKey(KEY)
            ' After SAIR, the registry holds code 0 with empty data, not what Seed would write.
            Assert.Equal(0, CInt(k.GetValue("VIXTIPO")))
            Assert.Equal("", k.GetValue("VSXIMOVEL"))
            Assert.Equal(0, CInt(k.GetValue("VSXNPT")))
        End Using
    End Sub

    ' A datum template disables TXT06, and SIMPLES-MG also moves it onto TXT10's place; the next
    ' template gets it back enabled and in its own place.
    <Fact>
    Public Sub Template_switch_gives_the_datum_box_back()
        Seed(4)
        Dim f = Open()
        ' FindString matches by prefix and returns -1 when nothing matches, which would clear the
        ' selection.
        Dim pick = Sub(name As String) f.ComboBox10.SelectedIndex = f.ComboBox10.FindString(name)
        pick("SIMPLES-MG")
        pick("SIMPLES-RS1")
        Dim label = f.LBL06.Text, enabled = f.TXT06.Enabled
        pick("SIMPLES-MG")
        pick("DER-PR")
        ' Read after DER-PR follows SIMPLES-MG, so the position check covers leaving the template
        ' that moved TXT06.
        Dim right = f.TXT06.Right, nextLeft = f.TXT10.Left
        f.Close()
        NoErrors()
        Assert.Equal("Comarca", label)
        Assert.True(enabled)
        ' TXT06's right edge must not pass TXT10's left edge, so the two boxes do not overlap.
        Assert.InRange(right, 0, nextLeft)
    End Sub

    <Fact>
    Public Sub Vertices_edited_and_scale_factor_and_convergence_saved()
        Seed(4)
        Dim mem = Path.Combine(Dir, "edit.MEM")
        Dim f = Open()
        f.TXT03.Text = "Maria Souza"
        OnForm("FormEDITARVERTICES", Sub(d)
                                         Dim grid = FindAll(Of DataGridView)(d).First()
                                         ' Commits any cell still in edit mode before the test
                                         ' writes values directly into cells.
                                         grid.EndEdit()
                                         ' In the saved file, column 1 ends up under tag 22,
                                         ' column 6 under tag 34 and column 7 under tag 28.
                                         grid.Rows(0).Cells(1).Value = "P-10"
                                         grid.Rows(0).Cells(6).Value = "812.40"
                                         grid.Rows(1).Cells(7).Value = "Rio Claro"
                                         FindAll(Of Button)(d).First(Function(b) b.Text = "SALVAR E VOLTAR").PerformClick()
                                     End Sub)
        f.CMDEDITAR.PerformClick()
        ' Armed before the save click, because the click blocks on the Save dialog.
        OnFileDialog(mem)
        f.CMDSALVARDADOS.PerformClick()
        f.Close()

        NoErrors()
        Dim lines = File.ReadAllLines(mem)
        Assert.Equal("Maria Souza", Field(lines, "03-"))
        ' The closing vertex also shows P-10: the edit to vertex 0 is carried over to vertex 4.
        Assert.Equal({"P-10", "M-02", "M-03", "M-04", "P-10"}, lines.Where(Function(l) l.StartsWith("22-")).Select(Function(l) l.Substring(3)).ToArray())
        Assert.Equal({"812.40", "", "", "", "812.40"}, lines.Where(Function(l) l.StartsWith("34-")).Select(Function(l) l.Substring(3)).ToArray())
        Assert.Equal("Rio Claro", lines.Where(Function(l) l.StartsWith("28-")).ElementAt(1).Substring(3))
        ' Vertex 0 lies 1.5433° east of the central meridian at latitude -15.0123°:
        ' k = 0.9996 / sqrt(1 - (cos φ sin Δλ)²) = 0.99993838, convergence Δλ sin φ = -0.39976° = -0°23'59.12".
        Dim k0 = Field(lines, "29-")
        ' Val always parses a period as the decimal separator whatever the culture. The range is
        ' ±0.000001 around 0.9999384.
        Assert.InRange(Val(k0), 0.9999374, 0.9999394)
        Assert.Equal(k0, Field(lines, "54-"))
        ' Accepts 59.000 to 59.199 seconds, followed by a closing quote and a trailing space.
        Assert.Matches("^-0°23'59\.[01]\d\d"" $", Field(lines, "55-"))
    End Sub

    <Fact>
    Public Sub Mem_saved_and_opened_back_is_identical()
        Seed(0)
        Dim a = Path.Combine(Dir, "a.MEM"), b = Path.Combine(Dir, "b.MEM")
        Dim f = Open()
        OnFileDialog(a)
        f.CMDSALVARDADOS.PerformClick()
        f.CMDSAIR.PerformClick()

        ' With the key gone, the second form's data can come only from a.MEM.
        Registry.CurrentUser.DeleteSubKeyTree(KEY, False)
        f = Open()
        OnFileDialog(a)
        f.CMDABRIRDADOS.PerformClick()
        OnFileDialog(b)
        f.CMDSALVARDADOS.PerformClick()
        f.CMDSAIR.PerformClick()

        NoErrors()
        Dim first = File.ReadAllLines(a)
        Assert.Equal("Norte: Estrada Municipal", Field(first, "75-"))
        Assert.Equal("3", Field(first, "61-"))
        ' Line-for-line equality means opening and then saving again keeps every field.
        Assert.Equal(first, File.ReadAllLines(b))
    End Sub

    <Fact>
    Public Sub Cancel_in_save_and_open_dialogs_changes_nothing()
        Seed(0)
        Dim mem = Path.Combine(Dir, "c.MEM")
        Dim f = Open()
        OnFileDialog(mem)
        f.CMDSALVARDADOS.PerformClick()
        ' Checked here so that a failure of the first save surfaces before its output is read.
        NoErrors()
        Dim saved = File.ReadAllText(mem)

        f.TXT02.Text = "Outro Imovel"
        ' PerformClick returns only after the dialog closes, so the file can be compared right
        ' away.
        OnFileDialog(Nothing)
        f.CMDSALVARDADOS.PerformClick()
        Assert.Equal(saved, File.ReadAllText(mem))

        OnFileDialog(Nothing)
        f.CMDABRIRDADOS.PerformClick()
        ' A cancelled open leaves the unsaved edit in place.
        Assert.Equal("Outro Imovel", f.TXT02.Text)
        f.Close()
    End Sub

    <Fact>
    Public Sub Action_button_writes_its_code_and_the_data_to_the_registry()
        Seed(0)
        ' Vertex 2 lies on the equator: a southern northing at the 10 000 000 m false origin.
        Using k = Registry.CurrentUser.OpenSubKey(KEY, True)
            k.SetValue("VSXCOORDY2", "10000000")
        End Using
        Dim f = Open()
        f.TXT04.Text = "Goiania"
        f.CMDGERARMEMORIALDOC.PerformClick()

        NoErrors()
        ' The action button closes the form itself after writing to the registry.
        Assert.True(f.IsDisposed)
        Using k = Registry.CurrentUser.OpenSubKey(KEY)
            Assert.Equal(51, CInt(k.GetValue("VIXTIPO")))
            Assert.Equal("Goiania", k.GetValue("VSXMUNICIPIO"))
            Assert.Equal("Sitio Boa Vista", k.GetValue("VSXIMOVEL"))
            Assert.Equal("M-03", k.GetValue("VSXPONTO2"))
            Assert.Equal("Sul: Rio Claro", k.GetValue("VSX82"))
            ' Decimal values here are written with a comma separator.
            Assert.Equal("-15,0123", k.GetValue("VSXLATDEC0"))
            Assert.Equal("-49,4567", k.GetValue("VSXLONDEC0"))
            Assert.InRange(Val(k.GetValue("VSXFESCALA0")), 0.9999374, 0.9999394)
            ' The northing of 10 000 000 yields zero latitude, still labelled S.
            Assert.Equal("0°0'00,0000"" S", k.GetValue("VSXLATITUDE2"))
        End Using
    End Sub

    <Fact>
    Public Sub Old_layout_mem_is_read_to_its_last_line()
        Seed(0)
        ' A first line without a known header marks the old layout; "61-0" is area places 0.
        Dim old = Path.Combine(Dir, "old.MEM")
        ' The old layout has no "00**" header line, and its last line carries tag 84.
        File.WriteAllLines(old, {"01-MEMORIAL", "02-Sitio Velho", "57-3", "61-0", "62-2", "63-3", "64-4", "84-Oeste: Rio Verde"})
        Dim f = Open()
        OnFileDialog(old)
        f.CMDABRIRDADOS.PerformClick()

        NoErrors()
        Assert.Equal("Sitio Velho", f.TXT02.Text)
        Assert.Equal("Oeste: Rio Verde", f.TXT84.Text)
        ' ComboBox11 takes its value from the "61-0" line.
        Assert.Equal("0", f.ComboBox11.Text)
        f.Close()
    End Sub
End Class
