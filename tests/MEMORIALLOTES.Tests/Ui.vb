' Test helpers: drive the forms the commands open (modal) and the file dialogs they show, set up the
' registry key the CAD-side program fills, and put the template-program stand-ins in a temp folder.
Imports System.Reflection
Imports System.Threading

Friend Module Ui
    ''' <summary>Error raised inside a watcher; the test rethrows it after the modal call returns.</summary>
    Public Failure As Exception

    ''' <summary>Runs act on the UI thread once a form of type T is shown (for ShowDialog callers).</summary>
    Public Sub WhenShown(Of T As Form)(act As Action(Of T))
        Failure = Nothing
        Watch(Function() Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(x) Dialogs.Drivable(x)),
              Sub(f) act(DirectCast(f, T)))
    End Sub

    ''' <summary>Answers the owner's next file dialog (field name e.g. "SaveFileDialog1") with path.</summary>
    Public Sub AnswerFileDialog(owner As Form, dialogName As String, path As String)
        Dim flags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance
        Dim dlg = DirectCast(owner.GetType().GetProperty(dialogName, flags).GetValue(owner, Nothing), FileDialog)
        Dim field = Function(o As Object, name As String)
                        Dim t = o.GetType()
                        Do Until t Is Nothing
                            Dim fi = t.GetField(name, flags)
                            If fi IsNot Nothing Then Return fi.GetValue(o)
                            t = t.BaseType
                        Loop
                        Return Nothing
                    End Function
        Failure = Nothing
        Watch(Function()
                  Dim f = TryCast(field(dlg, "form"), Form)
                  Return If(f IsNot Nothing AndAlso Dialogs.Drivable(f), f, Nothing)
              End Function,
              Sub(f)
                  DirectCast(field(dlg, "fileNameComboBox"), ComboBox).Text = path
                  DirectCast(field(dlg, "openSaveButton"), Button).PerformClick()
              End Sub)
    End Sub

    Private Sub Watch(find As Func(Of Form), act As Action(Of Form))
        Dim th As New Thread(
            Sub()
                Dim deadline = Date.Now.AddSeconds(30)
                Do While Date.Now < deadline
                    Thread.Sleep(100)
                    Dim f As Form = Nothing
                    Try
                        f = find()
                    Catch ex As Exception
                    End Try
                    If f Is Nothing Then Continue Do
                    Try
                        f.Invoke(New MethodInvoker(Sub()
                                                       Try
                                                           act(f)
                                                       Catch ex As Exception
                                                           Failure = ex
                                                           f.Close()
                                                       End Try
                                                   End Sub))
                    Catch ex As Exception
                        Failure = ex
                    End Try
                    Return
                Loop
                Failure = New TimeoutException("no window to answer")
                For Each f In Application.OpenForms.Cast(Of Form)().ToList()
                    Try
                        f.BeginInvoke(New MethodInvoker(AddressOf f.Close))
                    Catch ex As Exception
                    End Try
                Next
            End Sub) With {.IsBackground = True}
        th.Start()
    End Sub

    ''' <summary>A control of the form by name (for the designer's Friend controls).</summary>
    Public Function Ctl(Of T As Control)(f As Form, name As String) As T
        Return DirectCast(f.Controls.Find(name, True)(0), T)
    End Function

    ''' <summary>Runs a test body that opens windows on a thread of its own (no window state is
    ''' left on the runner's reused threads), and rethrows what it threw.</summary>
    Public Sub OnOwnThread(body As Action)
        Dim err As Exception = Nothing
        Dim th As New Thread(Sub()
                                 Try
                                     body()
                                 Catch ex As Exception
                                     err = ex
                                 End Try
                             End Sub)
        th.SetApartmentState(ApartmentState.STA)
        th.Start()
        th.Join()
        If err IsNot Nothing Then Throw New Exception(err.Message, err)
    End Sub

    Public Sub RethrowFailure()
        If Failure IsNot Nothing Then Throw New Exception("watcher: " & Failure.Message, Failure)
    End Sub

    ''' <summary>The key path spelled as the programs spell it (MLOREG, MLUREG): Mono caches one handle,
    ''' with its values, per spelling of a path.</summary>
    Private Const Valnero As String = "Software\\Valnero\\\\"

    ''' <summary>Empties HKCU\Software\Valnero\name and fills it as the CAD-side program leaves it. The values
    ''' are deleted, not the key, so the handles the programs keep open stay valid.</summary>
    Public Function NewKey(name As String) As RegistryKey
        Dim k = Registry.CurrentUser.CreateSubKey(Valnero & name)
        For Each v In k.GetValueNames()
            k.DeleteValue(v)
        Next
        k.SetValue("VSXIDE", "CAD")
        k.SetValue("VSXIDEV", "2024")
        k.SetValue("VSXDRV", TempDir() & "/")
        k.SetValue("VSXDRVT", "C:")
        Return k
    End Function

    Public Function RegValue(key As String, name As String) As Object
        Using k = Registry.CurrentUser.OpenSubKey(Valnero & key)
            Return k.GetValue(name)
        End Using
    End Function

    Public Function TempDir() As String
        Dim d = Path.Combine(Path.GetTempPath(), "memlotes-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(d)
        Return d
    End Function

    ''' <summary>A temp folder holding the three template-program stand-ins (the "drive" argument).</summary>
    Public Function ProgramsDir() As String
        Dim root = AppDomain.CurrentDomain.BaseDirectory
        Do Until Directory.Exists(Path.Combine(root, "stubs", "programs"))
            root = Path.GetDirectoryName(root.TrimEnd(Path.DirectorySeparatorChar))
        Loop
        Dim d = TempDir()
        For Each name In {"MEMORIAL-MODELO.exe", "5MEMORIAL-MODELO-DOC.EXE", "5MEMORIAL-MODELO-DOCXRTF.exe"}
            Dim stem = Path.GetFileNameWithoutExtension(name)
            File.Copy(Path.Combine(root, "stubs", "programs", stem, "bin", "Debug", name), Path.Combine(d, name))
        Next
        Return d
    End Function

    ''' <summary>The lines a stand-in logged (one per start), or none.</summary>
    Public Function Logged(dir As String, program As String) As String()
        Dim log = Path.Combine(dir, program & ".log")
        Return If(File.Exists(log), File.ReadAllLines(log), New String() {})
    End Function
End Module
