' MEMORIALLOTES (020) and MEMORIALLOTEURB (005 start class + 030 form).
Imports System.Globalization
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class MemorialLotesTests

    ''' <summary>
    ''' xUnit builds a new instance for every test, so Dialogs.Start runs before each one, including
    ''' the tests that never open a form.
    ''' </summary>
    Public Sub New()
        ' No message box the code opens may wait for a person.
        Dialogs.Start()
    End Sub

    ''' <summary>
    ''' Builds the argument list for the MEMORIALLOTES class, which takes ZwCAD buffers; every value
    ''' is sent as a string (5005).
    ''' </summary>
    Private Shared Function Zw(ParamArray values() As String) As ZwSoft.ZwCAD.DatabaseServices.ResultBuffer
        Return New ZwSoft.ZwCAD.DatabaseServices.ResultBuffer(
            values.Select(Function(v) New ZwSoft.ZwCAD.DatabaseServices.TypedValue(5005, v)).ToArray())
    End Function

    ''' <summary>
    ''' The same argument list for ClassMEMORIAL, whose functions take AutoCAD buffers.
    ''' </summary>
    Private Shared Function Acad(ParamArray values() As String) As Autodesk.AutoCAD.DatabaseServices.ResultBuffer
        Return New Autodesk.AutoCAD.DatabaseServices.ResultBuffer(
            values.Select(Function(v) New Autodesk.AutoCAD.DatabaseServices.TypedValue(5005, v)).ToArray())
    End Function

    ''' <summary>The single short (5003) value a Lisp function returned.</summary>
    Private Shared Function Status(rb As Object) As Integer
        ' rb is late-bound, so the same helper serves both APIs; an empty buffer throws here
        ' instead of yielding a status.
        Dim v = rb.AsArray()(0)
        ' TypeCode is a Short, so the expected 5003 is written as a Short literal to make the
        ' comparison exact.
        Assert.Equal(5003S, CShort(v.TypeCode))
        Return CInt(v.Value)
    End Function

    ' 5MEMORIALLOTES opens the form; a button writes its code and the fields (a datum change
    ' included) and the next opening shows them.
    <Fact>
    Public Sub Command5MemorialLotes_ButtonSavesFieldsAndDatum_ReopensWithThem()
        OnOwnThread(
            Sub()
            Using k = NewKey("MEMORIALLOTES")
                ' Check-box settings are stored as the strings "1" and "0", not as numbers.
                For Each v In {"VSXOBSERVA", "VSXVERTICE", "VSXHORARIO"}
                    k.SetValue(v, "1")
                Next
                k.SetValue("VSXESCALA", "1000")
                k.SetValue("VSXESCLA4", "500")
                ' The model string is expected back unchanged after the save, and its "(.DOC)"
                ' part goes with RBDOC being checked on reopening.
                k.SetValue("VSXMODMEM", "MEMO-2B(.DOC) LADO,MED,CONFRO,AREA,PERIM")
            End Using
            ' The form actions are given before NewCmd1, because that call is what shows the form.
            WhenShown(Of MEMORIALLOTES.FormMEMORIALLOTES)(
                Sub(f)
                    f.TXTPROPRIETARIO.Text = "JOAO DA SILVA"
                    Ctl(Of CheckBox)(f, "CHKVERTICE").Checked = False
                    ' Index 2 of this combo is expected to be saved as the datum name "WGS-84"
                    ' with the index 2.
                    f.ComboBox17.SelectedIndex = 2
                    f.CMDMEMORIAL.PerformClick()
                End Sub)
            Call New MEMORIALLOTES.MEMORIALLOTES.ClassMEMORIALLOTES().NewCmd1()
            RethrowFailure()

            ' 5 is the code the CMDMEMORIAL button writes to VIXTIPO.
            Assert.Equal(5, RegValue("MEMORIALLOTES", "VIXTIPO"))
            Assert.Equal("JOAO DA SILVA", RegValue("MEMORIALLOTES", "VSXPROPRIETARIO"))
            Assert.Equal("0", RegValue("MEMORIALLOTES", "VSXVERTICE"))
            Assert.Equal("MEMO-2B(.DOC) LADO,MED,CONFRO,AREA,PERIM", RegValue("MEMORIALLOTES", "VSXMODMEM"))
            Assert.Equal("WGS-84", RegValue("MEMORIALLOTES", "VSXDATUM"))
            Assert.Equal(2, RegValue("MEMORIALLOTES", "VSXIDATUM"))

            Using f As New MEMORIALLOTES.FormMEMORIALLOTES
                f.Show()
                Assert.Equal("JOAO DA SILVA", f.TXTPROPRIETARIO.Text)
                Assert.False(Ctl(Of CheckBox)(f, "CHKVERTICE").Checked)
                Assert.Equal("WGS-84", f.ComboBox17.Text)
                Assert.True(Ctl(Of RadioButton)(f, "RBDOC").Checked)
                f.CMDSAIR.PerformClick()
            End Using
            ' CMDSAIR resets VIXTIPO to 0 and leaves the saved datum index unchanged.
            Assert.Equal(0, RegValue("MEMORIALLOTES", "VIXTIPO"))
            Assert.Equal(2, RegValue("MEMORIALLOTES", "VSXIDATUM"))
            End Sub)
    End Sub

    ' FCMLTMODELOUSU / FCMLTMODELODOC / FCMLTMODELODOCXRTF start their program and return 1.
    <Fact>
    Public Sub LotesTemplateFunctions_StartTheirProgramWithTheArguments()
        OnOwnThread(
            Sub()
            Dim drv = ProgramsDir()
            Dim cls As New MEMORIALLOTES.MEMORIALLOTES.ClassMEMORIALLOTES
            ' The embedded quotes are expected to be dropped from the logged path. With two
            ' arguments the third logged field is DOC; the next call passes RTF explicitly.
            Assert.Equal(1, Status(cls.FCMLTMODELOUSU(Zw(drv, "C:\MODELOS\lote ""A"".docx"))))
            Assert.Equal(1, Status(cls.FCMLTMODELOUSU(Zw(drv, "lote.docx", "RTF"))))
            Assert.Equal({"LOTES" & vbTab & "C:\MODELOS\lote A.docx" & vbTab & "DOC", "LOTES" & vbTab & "lote.docx" & vbTab & "RTF"},
                         Logged(drv, "MEMORIAL-MODELO"))
            Assert.Equal(1, Status(cls.FCMLTMODELODOC(Zw(drv, "lotes.docx", "planilha.xls"))))
            Assert.Equal({"lotes.docx" & vbTab & "planilha.xls"}, Logged(drv, "5MEMORIAL-MODELO-DOC"))
            Assert.Equal(1, Status(cls.FCMLTMODELODOCXRTF(Zw(drv, "lotes.docx", "saida.rtf"))))
            Assert.Equal({"lotes.docx" & vbTab & "saida.rtf"}, Logged(drv, "5MEMORIAL-MODELO-DOCXRTF"))
            ' The success message must have been recorded by Dialogs, since no box is left waiting
            ' for an answer.
            Assert.Contains("MEMORIAL CRIADO COM SUCESSO!", Dialogs.Seen)
            End Sub)
    End Sub

    ' A drive folder without the program gives status 0 (both products).
    <Fact>
    Public Sub TemplateFunctions_ProgramMissing_ReturnZero()
        Dim drv = TempDir()
        Assert.Equal(0, Status(New MEMORIALLOTES.MEMORIALLOTES.ClassMEMORIALLOTES().FCMLTMODELODOC(Zw(drv, "a.docx", "b.xls"))))
        Assert.Equal(0, Status(New MEMORIALLOTES.ClassMEMORIAL().FCMLUMODELOUSU(Acad(drv, "a.docx"))))
        ' With the program absent the status is 0, and nothing is written to the folder, not even
        ' a log.
        Assert.Empty(Directory.GetFiles(drv))
    End Sub

    ''' <summary>
    ''' Each vertex array holds x, y, side distance, radius and arc length. Vertex numbers and point
    ''' names start at 1, the neighbour names at "RUA 0", and VSXNPT is the vertex count as a DWord.
    ''' </summary>
    Private Shared Sub UrbanLot(k As RegistryKey, ParamArray vertices()() As String)
        k.SetValue("VSXMERIDIANO", "51")
        k.SetValue("VSXNPT", vertices.Length, RegistryValueKind.DWord)
        For i = 0 To vertices.Length - 1
            Dim v = vertices(i)
            k.SetValue("VSXVERTICE" & i, CStr(i + 1))
            k.SetValue("VSXPONTO" & i, "P" & (i + 1))
            k.SetValue("VSXCOORDX" & i, v(0))
            k.SetValue("VSXCOORDY" & i, v(1))
            k.SetValue("VSXDISTANCIA" & i, v(2))
            k.SetValue("VSXRAIO" & i, v(3))
            k.SetValue("VSXCOMP" & i, v(4))
            k.SetValue("VSXCONFRONTA" & i, "RUA " & i)
        Next
    End Sub

    ' 5MEMORIALLOTEURB opens the urban-lot form; a hand-off button writes its code, the fields
    ' and each vertex's latitude/longitude; the next opening shows the fields; SAIR writes 0.
    <Fact>
    Public Sub Command5MemorialLoteUrb_ButtonSavesLotAndGeographicCoordinates()
        OnOwnThread(
            Sub()
            Dim saved = Thread.CurrentThread.CurrentCulture
            ' The invariant culture makes the stored perimeter use a decimal point; the Finally
            ' block restores the culture.
            Thread.CurrentThread.CurrentCulture = CultureInfo.InvariantCulture
            Try
                Using k = NewKey("MEMORIALLOTEURB")
                    ' Two sides of 100 with blank arc fields give the perimeter 100 + 100 =
                    ' 200.00.
                    UrbanLot(k, {"500000", "7400000", "100", "", ""}, {"500100", "7400000", "100", "", ""})
                End Using
                WhenShown(Of MEMORIALLOTEURB.FormMEMORIAL)(
                    Sub(f)
                        f.TXT02.Text = "LOTE 12"
                        f.TXT03.Text = "MARIA"
                        f.CMDQUADROANALITICO.PerformClick()
                    End Sub)
                Call New MEMORIALLOTES.ClassMEMORIAL().NewCmd1()
                RethrowFailure()

                Assert.Equal(4, RegValue("MEMORIALLOTEURB", "VIXTIPO"))
                Assert.Equal("LOTE 12", RegValue("MEMORIALLOTEURB", "VSXIMOVEL"))
                Assert.Equal("200.00", RegValue("MEMORIALLOTEURB", "VSXPERIMETRO"))
                ' Reference values (WGS-84 / UTM 22S): 23.5101947 S, 51 W and 50.9990205 W.
                Assert.Equal("51°0'00.000"" W", RegValue("MEMORIALLOTEURB", "VSXLONGITUDE0"))
                ' Only the first 11 characters are compared, so the seconds are checked to
                ' hundredths.
                Assert.Equal("23°30'36.70", Left(RegValue("MEMORIALLOTEURB", "VSXLATITUDE0"), 11))
                Assert.Equal("50°59'56.47", Left(RegValue("MEMORIALLOTEURB", "VSXLONGITUDE1"), 11))

                Using f As New MEMORIALLOTEURB.FormMEMORIAL
                    f.Show()
                    Assert.Equal("LOTE 12", f.TXT02.Text)
                    Assert.Equal("MARIA", f.TXT03.Text)
                    ' ExitButton must hide the form and write VIXTIPO 0.
                    f.ExitButton.PerformClick()
                    Assert.False(f.Visible)
                End Using
                Assert.Equal(0, RegValue("MEMORIALLOTEURB", "VIXTIPO"))
            Finally
                Thread.CurrentThread.CurrentCulture = saved
            End Try
            End Sub)
    End Sub

    ' A lot with several vertices (one an arc, the others with blank arc length) saved to .MEM
    ' and opened back gives the same file; the perimeter rounds each side and takes the arc
    ' length, also under a decimal-comma culture.
    <Fact>
    Public Sub MemFile_SavedAndOpenedBack_Identical_PerimeterRight()
        OnOwnThread(
            Sub()
            Dim saved = Thread.CurrentThread.CurrentCulture
            ' Under pt-BR the perimeter is shown and saved with a decimal comma.
            Thread.CurrentThread.CurrentCulture = New CultureInfo("pt-BR")
            Dim dir = TempDir()
            Dim a = Path.Combine(dir, "LOTE.MEM"), b = Path.Combine(dir, "COPIA.MEM")
            Try
                Using k = NewKey("MEMORIALLOTEURB")
                    ' Worked perimeter: 10.004 rounds to 10.00; the arc side takes its length
                    ' 31.4159, which rounds to 31.42, in place of 20.5; then 30 and 40; the total
                    ' 111.42 appears as "111,42".
                    UrbanLot(k, {"500000", "7400000", "10.004", "", ""},
                                {"500010", "7400000", "20.5", "20", "31.4159"},
                                {"500010", "7400030", "30", "", ""},
                                {"500000", "7400030", "40", "", ""})
                End Using
                Using f As New MEMORIALLOTEURB.FormMEMORIAL
                    f.Show()
                    Assert.Equal("111,42", f.TXT44.Text)
                    ' The dialog answer is set up before the click that opens it.
                    AnswerFileDialog(f, "SaveFileDialog1", a)
                    f.CMDSALVARDADOS.PerformClick()
                    RethrowFailure()
                End Using
                Dim lines = File.ReadAllLines(a)
                ' The arc vertex's distance, radius and arc length are written in columns padded
                ' to 17 and 20 characters, keeping the typed decimal points even under pt-BR.
                Assert.Contains("23-" & "20.5".PadRight(17) & "20".PadRight(20) & "31.4159", lines)
                Assert.Contains("44-111,42", lines)

                Using g As New MEMORIALLOTEURB.FormMEMORIAL
                    g.Show()
                    AnswerFileDialog(g, "OpenFileDialog1", a)
                    g.CMDABRIRDADOS.PerformClick()
                    RethrowFailure()
                    ' Opening the file must restore all four vertices to the list.
                    Assert.Equal(4, g.LBPONTOS.Items.Count)
                    AnswerFileDialog(g, "SaveFileDialog1", b)
                    g.CMDSALVARDADOS.PerformClick()
                    RethrowFailure()
                End Using
                ' Saving the reopened lot must reproduce the first file exactly, line for line.
                Assert.Equal(lines, File.ReadAllLines(b))
            Finally
                Thread.CurrentThread.CurrentCulture = saved
            End Try
            End Sub)
    End Sub

    ' FCMLUMODELOUSU / FCMLUMODELODOC / FCMLUMODELODOCXRTF start their program and return 1.
    <Fact>
    Public Sub LoteUrbTemplateFunctions_StartTheirProgramWithTheArguments()
        ' These calls use AutoCAD buffers and run without OnOwnThread.
        Dim drv = ProgramsDir()
        Dim cls As New MEMORIALLOTES.ClassMEMORIAL
        Assert.Equal(1, Status(cls.FCMLUMODELOUSU(Acad(drv, "lote urb.docx"))))
        ' With one template argument, the LOTEURB log line has only two fields; unlike the LOTES
        ' function, no DOC is appended.
        Assert.Equal({"LOTEURB" & vbTab & "lote urb.docx"}, Logged(drv, "MEMORIAL-MODELO"))
        Assert.Equal(1, Status(cls.FCMLUMODELODOC(Acad(drv, "lote.docx", "lote.xls"))))
        Assert.Equal({"lote.docx" & vbTab & "lote.xls"}, Logged(drv, "5MEMORIAL-MODELO-DOC"))
        Assert.Equal(1, Status(cls.FCMLUMODELODOCXRTF(Acad(drv, "lote.docx", "lote.rtf"))))
        Assert.Equal({"lote.docx" & vbTab & "lote.rtf"}, Logged(drv, "5MEMORIAL-MODELO-DOCXRTF"))
    End Sub
End Class
