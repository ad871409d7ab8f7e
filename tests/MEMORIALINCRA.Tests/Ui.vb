' Test helpers: a script thread that drives the modal forms a command opens (each step on the
' form's own thread), the file dialogs they show, the registry the CAD side fills, and temp folders
' holding the program stand-ins.
Imports System.Reflection
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Friend Module Ui
    Private _failure As Exception

    ''' <summary>Runs script on a background thread while modal runs here (it returns when its forms close).</summary>
    Public Sub Drive(script As Action, modal As Action)
        _failure = Nothing
        Dialogs.Start()
        Dim onThreadError As ThreadExceptionEventHandler = Sub(s, e) Fail(e.Exception)
        AddHandler Application.ThreadException, onThreadError
        Dim th As New Thread(Sub()
                                 Try
                                     script()
                                     WaitUntil(Function() Not Forms().Any(Function(f) f.Visible), "forms closed")
                                 Catch ex As Exception
                                     Fail(ex)
                                 End Try
                             End Sub) With {.IsBackground = True}
        th.Start()
        Try
            modal()
        Finally
            th.Join(30000)
            RemoveHandler Application.ThreadException, onThreadError
        End Try
        If _failure IsNot Nothing Then Throw New Exception("script: " & _failure.Message, _failure)
    End Sub

    Private Sub Fail(ex As Exception)
        If _failure Is Nothing Then _failure = ex
        For Each f In Forms()
            Try
                f.BeginInvoke(New MethodInvoker(AddressOf f.Close))
            Catch
            End Try
        Next
    End Sub

    Public Function Forms() As List(Of Form)
        Try
            Return Application.OpenForms.Cast(Of Form)().ToList()
        Catch
            Return New List(Of Form)
        End Try
    End Function

    ''' <summary>Waits until cond holds (polled on the script thread).</summary>
    Public Sub WaitUntil(cond As Func(Of Boolean), what As String)
        Dim deadline = Date.Now.AddSeconds(20)
        Do Until cond()
            If Date.Now > deadline Then Throw New TimeoutException(what & "; messages: " & String.Join(" | ", Dialogs.Seen))
            Thread.Sleep(50)
        Loop
    End Sub

    ''' <summary>The shown form of type T (waits for it).</summary>
    Public Function Shown(Of T As Form)() As T
        Dim found As T = Nothing
        WaitUntil(Function()
                      found = Forms().OfType(Of T)().FirstOrDefault(AddressOf Dialogs.Drivable)
                      Return found IsNot Nothing
                  End Function, GetType(T).Name & " shown")
        Return found
    End Function

    ''' <summary>Runs act on f's thread and waits for it.</summary>
    Public Sub OnUi(f As Form, act As Action)
        f.Invoke(New MethodInvoker(Sub() act()))
    End Sub

    ''' <summary>Starts act on f's thread without waiting (for a click that opens a modal window).</summary>
    Public Sub Post(f As Form, act As Action)
        f.BeginInvoke(New MethodInvoker(Sub() act()))
    End Sub

    ''' <summary>Reads a value on f's thread.</summary>
    Public Function Read(Of T)(f As Form, get_ As Func(Of T)) As T
        Return DirectCast(f.Invoke(get_), T)
    End Function

    ''' <summary>A control of the form by name.</summary>
    Public Function Ctl(Of T As Control)(f As Form, name As String) As T
        Return DirectCast(f.Controls.Find(name, True)(0), T)
    End Function

    ''' <summary>Clicks a button of f once no message box is open (a click posted under a box runs in its loop).</summary>
    Public Sub Click(f As Form, button As String)
        WaitUntil(Function() Not Forms().Any(Function(x) x.GetType().Name = "MessageBoxForm"), "message box answered")
        Thread.Sleep(300) ' lets a message box that just closed leave its modal loop before the click
        Post(f, Sub() Ctl(Of Button)(f, button).PerformClick())
    End Sub

    ''' <summary>Answers the owner's file dialog (field e.g. "OpenFileDialog1") with path, or cancels it when path is Nothing, once it shows.</summary>
    Public Sub AnswerFileDialog(owner As Form, dialogName As String, path As String)
        Dim flags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance
        Dim dlg = DirectCast(owner.GetType().GetProperty(dialogName, flags).GetValue(owner, Nothing), FileDialog)
        Dim field = Function(name As String) GetType(FileDialog).GetField(name, flags).GetValue(dlg)
        Dim box As Form = Nothing
        WaitUntil(Function()
                      box = TryCast(field("form"), Form)
                      Return box IsNot Nothing AndAlso Dialogs.Drivable(box)
                  End Function, dialogName & " shown")
        OnUi(box, Sub()
                      If path Is Nothing Then
                          DirectCast(field("cancelButton"), Button).PerformClick()
                          Return
                      End If
                      DirectCast(field("fileNameComboBox"), ComboBox).Text = path
                      DirectCast(field("openSaveButton"), Button).PerformClick()
                  End Sub)
    End Sub

    ''' <summary>Empties HKCU\Software\Valnero\MEMORIALINCRA and sets the values given (name, value...).</summary>
    Public Function NewKey(ParamArray values() As Object) As RegistryKey
        Using parent = Registry.CurrentUser.CreateSubKey("Software\Valnero")
            parent.DeleteSubKeyTree("MEMORIALINCRA", False)
            parent.DeleteValue("CADV", False)
        End Using
        Dim k = Registry.CurrentUser.CreateSubKey("Software\Valnero\MEMORIALINCRA")
        For i = 0 To values.Length - 1 Step 2
            k.SetValue(CStr(values(i)), values(i + 1))
        Next
        Return k
    End Function

    Public Function RegValue(name As String) As Object
        Using k = Registry.CurrentUser.OpenSubKey("Software\Valnero\MEMORIALINCRA")
            Return k.GetValue(name)
        End Using
    End Function

    ''' <summary>A vertex record as the drawing side packs it (X20i, 32 fields).</summary>
    Public Function Packed(n As Integer, ponto As String, x As String, y As String, z As String, confronta As String, handle As String) As String
        Dim f(31) As String
        For i = 0 To 31 : f(i) = "" : Next
        f(0) = CStr(n) : f(1) = ponto : f(2) = "100.00" : f(6) = x : f(7) = y : f(9) = confronta
        f(15) = z : f(16) = "0.05" : f(17) = "0.05" : f(18) = "0.10" : f(20) = handle : f(28) = "PG1" : f(29) = "LA1"
        Return String.Join(";", f) & ";*"
    End Function

    ''' <summary>A 100 m square in UTM zone 22 S (central meridian 51 W), or the four corners (x, y) given, closed (5 records), with filled property data.</summary>
    Public Function SquareKey(Optional corners As String()() = Nothing) As RegistryKey
        Dim k = NewKey("X00", "*", "X11", "51", "X15", "S", "X02", "Fazenda Boa Vista", "X03", "Ana Souza", "X04", "Lages",
                       "X05", "SC", "X06", "Lages", "X07", "12345")
        k.SetValue("X20", 5, RegistryValueKind.DWord)
        k.SetValue("X64", 5, RegistryValueKind.DWord)
        Dim xy = If(corners, {({"500000", "7000000"}), ({"500100", "7000000"}), ({"500100", "7000100"}), ({"500000", "7000100"})})
        For i = 0 To 4
            k.SetValue("X20" & i, Packed(i + 1, "ABCD-M-000" & (i Mod 4 + 1), xy(i Mod 4)(0), xy(i Mod 4)(1), "100", "Estrada " & (i Mod 4 + 1), "1F" & i))
        Next
        Return k
    End Function

    Public Function TempDir() As String
        Dim d = Path.Combine(Path.GetTempPath(), "memincra-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(d)
        Return d
    End Function

    ''' <summary>Copies a program stand-in (stubs/programs/stem) into dir.</summary>
    Public Sub CopyProgram(dir As String, fileName As String)
        Dim root = AppDomain.CurrentDomain.BaseDirectory
        Do Until Directory.Exists(Path.Combine(root, "stubs", "programs"))
            root = Path.GetDirectoryName(root.TrimEnd(Path.DirectorySeparatorChar))
        Loop
        Directory.CreateDirectory(dir)
        Dim stem = Path.GetFileNameWithoutExtension(fileName)
        File.Copy(Path.Combine(root, "stubs", "programs", stem, "bin", "Debug", fileName), Path.Combine(dir, fileName), True)
    End Sub

    ''' <summary>The lines a stand-in logged (one per start), or none.</summary>
    Public Function Logged(dir As String, program As String) As String()
        Dim log = Path.Combine(dir, program & ".log")
        Return If(File.Exists(log), File.ReadAllLines(log), New String() {})
    End Function

    ''' <summary>A Lisp argument list as the host passes it.</summary>
    Public Function Args(ParamArray values() As Object) As Autodesk.AutoCAD.DatabaseServices.ResultBuffer
        Dim rb As New Autodesk.AutoCAD.DatabaseServices.ResultBuffer()
        For Each v In values
            rb.Add(New Autodesk.AutoCAD.DatabaseServices.TypedValue(If(TypeOf v Is String, 5005, 5001), v))
        Next
        Return rb
    End Function

    Public Function Values(rb As Object) As Object()
        Return DirectCast(rb, Autodesk.AutoCAD.DatabaseServices.ResultBuffer).AsArray().Select(Function(t) t.Value).ToArray()
    End Function
End Module
