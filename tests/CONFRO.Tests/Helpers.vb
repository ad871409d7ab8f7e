' Test helpers for CONFRO2000SIG / CONFRO2000SIC: the web stand-in, the browser stand-in, Lisp
' argument lists and results, a clicker for the menu form, and a small shapefile reader.
Imports System.IO
Imports System.Threading
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Module Host
    ''' <summary>
    ''' Gate and _ready together make Ready run its setup only once per process, even when several
    ''' test classes call it from their constructors.
    ''' </summary>
    Private ReadOnly Gate As New Object
    Private _ready As Boolean
    Public BrowserLog As String
    ''' <summary>While set, the token services answer 200 without a "url".</summary>
    Public TokenReplyWithoutUrl As Boolean

    ''' <summary>Starts the web stand-in, points http(s) at it and sends opened URLs to the browser log.</summary>
    Public Sub Ready()
        SyncLock Gate
            If _ready Then Return
            Dim root As String = AppDomain.CurrentDomain.BaseDirectory
            ' This walks up from the test output folder, one parent at a time, until it reaches
            ' the folder that holds stubs/browser.
            While Not Directory.Exists(Path.Combine(root, "stubs", "browser"))
                root = Path.GetDirectoryName(root.TrimEnd(Path.DirectorySeparatorChar))
            End While
            BrowserLog = Path.Combine(Path.GetTempPath(), "confro-browser-" & Guid.NewGuid().ToString("N") & ".log")
            Environment.SetEnvironmentVariable("BROWSER_LOG", BrowserLog)
            Environment.SetEnvironmentVariable("PATH", Path.Combine(root, "stubs", "browser") & Path.PathSeparator & Environment.GetEnvironmentVariable("PATH"))
            WebStandIn.Redirect.Install(WebStandIn.Server.Start())
            ' These registrations come after Install and send the two token hosts through
            ' TokenHosts instead.
            Net.WebRequest.RegisterPrefix("https://api.example/", New TokenHosts())
            Net.WebRequest.RegisterPrefix("https://api-mapas.example/", New TokenHosts())
            ShellStandIn.ShellOpen.Install()
            Dialogs.Start()
            _ready = True
        End SyncLock
    End Sub

    ''' <summary>URLs the browser stand-in received so far (it runs as a separate process).</summary>
    Public Function Opened() As String()
        ' The log is polled for up to 40 x 50 ms = 2 s, because the browser process may not have
        ' written it yet.
        For i As Integer = 1 To 40
            If File.Exists(BrowserLog) Then Exit For
            Thread.Sleep(50)
        Next
        ' After the file shows up, the code waits a further 150 ms so the last line has time to
        ' arrive; if there is still no file, the result is empty.
        Thread.Sleep(150)
        If Not File.Exists(BrowserLog) Then Return New String() {}
        Return File.ReadAllLines(BrowserLog)
    End Function

    Public Function TempDir() As String
        ' Each call gets its own folder, named with a GUID, so tests that write shapefiles never
        ' share output.
        Dim d As String = Path.Combine(Path.GetTempPath(), "confro-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(d)
        Return d
    End Function

    ''' <summary>Clicks the named button of the first open form of that type, once it shows.</summary>
    Public Function ClickWhenShown(formName As String, buttonName As String) As Thread
        ' The caller's thread is about to block in a modal dialog, so the click is made from a
        ' background thread that polls 200 x 50 ms = 10 s for the form.
        Dim t As New Thread(
            Sub()
                For i As Integer = 1 To 200
                    Thread.Sleep(50)
                    Dim f As Form = Nothing
                    Try
                        ' Reading OpenForms from a non-UI thread can throw while forms open or
                        ' close; the exception is swallowed and the next pass tries again.
                        f = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(x) x.GetType().Name = formName AndAlso Dialogs.Drivable(x))
                    Catch
                    End Try
                    If f IsNot Nothing Then
                        ' Invoke runs the click on the form's own UI thread; Find with True also
                        ' searches nested containers, and the first match is clicked.
                        f.Invoke(New MethodInvoker(Sub() CType(f.Controls.Find(buttonName, True)(0), Button).PerformClick()))
                        Return
                    End If
                Next
            End Sub) With {.IsBackground = True}
        t.Start()
        Return t
    End Function

    Public Function VxTipo(product As String) As Object
        Using k = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Valnero\" & product)
            ' The result is Nothing both when the product key is missing and when it has no VXTIPO
            ' value.
            Return If(k Is Nothing, Nothing, k.GetValue("VXTIPO"))
        End Using
    End Function

    Public Sub ClearVxTipo(product As String)
        Using k = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\Valnero\" & product)
            ' A DWord 0 is written before the menu opens, so a later VxTipo shows that the clicked
            ' button wrote its own code.
            k.SetValue("VXTIPO", 0, Microsoft.Win32.RegistryValueKind.DWord)
        End Using
    End Sub
End Module

''' <summary>Sends the token hosts to the stand-in as Redirect does, or, while TokenReplyWithoutUrl is
''' set, to its WFS route, which answers 200 with an empty FeatureCollection.</summary>
Public Class TokenHosts
    Implements Net.IWebRequestCreate

    Public Function Create(address As Uri) As Net.WebRequest Implements Net.IWebRequestCreate.Create
        Dim target As String = address.Host & address.PathAndQuery
        ' While TokenReplyWithoutUrl is set, every token request goes to this fixed WFS path
        ' instead of its own.
        If Host.TokenReplyWithoutUrl Then target = "geo.example/geoserver/ows?service=WFS&request=GetFeature&outputFormat=application/json&typeName=SNCI:SNCI-Brasil&CQL_FILTER=cod_imovel%3D%27none%27"
        Return Net.WebRequest.CreateDefault(New Uri(WebStandIn.Server.BaseUrl & "/" & target))
    End Function
End Class

Public Module Lisp
    ''' <summary>Turns .NET values into Lisp arguments: String = Text, Double, Short, "(" / ")" = list.</summary>
    Public Function Args(Of TB As New, TV)(make As Func(Of Integer, Object, TV), ParamArray values() As Object) As TB
        ' The buffer is held as Object, so Add is late-bound and the one helper serves both CAD
        ' libraries' ResultBuffer types.
        Dim rb As Object = New TB()
        For Each v As Object In values
            ' The "(" and ")" checks must come before the general String case, or they would be
            ' sent as text; for example, ("a", 1.0, "(", ")") gives codes 5005, 5001, 5016, 5017.
            If TypeOf v Is String AndAlso CStr(v) = "(" Then
                rb.Add(make(5016, Nothing))
            ElseIf TypeOf v Is String AndAlso CStr(v) = ")" Then
                rb.Add(make(5017, Nothing))
            ElseIf TypeOf v Is String Then
                rb.Add(make(5005, v))
            ElseIf TypeOf v Is Double Then
                rb.Add(make(5001, v))
            ElseIf TypeOf v Is Short Then
                rb.Add(make(5003, v))
            ElseIf v.GetType().Name = "Point2d" Then
                rb.Add(make(5002, v))
            Else
                ' Any value that is not a String, Double, Short or Point2d is given code 5009.
                rb.Add(make(5009, v)) ' Point3d
            End If
        Next
        Return CType(rb, TB)
    End Function

    ''' <summary>A returned ResultBuffer as nested lists: ListBegin/ListEnd make a List, Nil is Nothing.</summary>
    Public Function Tree(rb As Object) As List(Of Object)
        ' A stack of lists rebuilds the nesting: the bottom list is the result, and the top list
        ' is the one being filled.
        Dim stack As New Stack(Of List(Of Object))
        stack.Push(New List(Of Object))
        For Each tv As Object In rb
            Select Case CInt(tv.TypeCode)
                Case 5016
                    ' The new list is added to its parent before it is pushed, so the items that
                    ' follow go inside it; for example, 5016, 5003 0, 5017 gives [[0]], read by
                    ' the tests as r(0)(0).
                    Dim inner As New List(Of Object)
                    stack.Peek().Add(inner)
                    stack.Push(inner)
                Case 5017
                    stack.Pop()
                Case 5019
                    stack.Peek().Add(Nothing)
                Case Else
                    stack.Peek().Add(tv.Value)
            End Select
        Next
        ' After a balanced buffer only the root remains, and popping it returns the top-level
        ' items.
        Return stack.Pop()
    End Function
End Module

''' <summary>Reads back what the shapefile writers made: the parts of the first record and the .dbf row.</summary>
Public Class Shape
    Public ShapeType As Integer
    Public Rings As New List(Of List(Of Double()))
    Public Fields As New Dictionary(Of String, String)

    Public Shared Function Read(basePath As String) As Shape
        Dim s As New Shape
        Dim b() As Byte = File.ReadAllBytes(basePath & ".shp")
        Dim shx() As Byte = File.ReadAllBytes(basePath & ".shx")
        ' Each header check fails the test at once: the file code, the .shp length in 16-bit
        ' words, a .shx of 100 + 8 bytes = 54 words, a first offset of 100 bytes = 50 words, and
        ' the same first record length in both files.
        Assert.Equal(9994, BE(b, 0))
        Assert.Equal(b.Length \ 2, BE(b, 24))
        Assert.Equal(54, BE(shx, 24))
        Assert.Equal(50, BE(shx, 100))
        Assert.Equal(BE(b, 104), BE(shx, 104))
        ' Record one starts at byte 108: the 100-byte header plus its own 8-byte record header.
        Dim r As Integer = 108
        s.ShapeType = BitConverter.ToInt32(b, r)
        ' The part count sits after the 4-byte shape type and the 32-byte bounding box, and the
        ' point count follows it; the part start indexes come next, then the 16-byte x, y points.
        Dim nParts As Integer = BitConverter.ToInt32(b, r + 36)
        Dim nPts As Integer = BitConverter.ToInt32(b, r + 40)
        Dim pts As Integer = r + 44 + 4 * nParts
        For p As Integer = 0 To nParts - 1
            Dim first As Integer = BitConverter.ToInt32(b, r + 44 + 4 * p)
            ' Each part runs up to the next part's start, and the last part runs up to nPts; for
            ' example, starts 0 and 5 with nPts 9 give points 0..4 and 5..8.
            Dim last As Integer = If(p + 1 < nParts, BitConverter.ToInt32(b, r + 44 + 4 * (p + 1)), nPts)
            Dim ring As New List(Of Double())
            For i As Integer = first To last - 1
                ring.Add(New Double() {BitConverter.ToDouble(b, pts + 16 * i), BitConverter.ToDouble(b, pts + 16 * i + 8)})
            Next
            s.Rings.Add(ring)
        Next
        Dim d() As Byte = File.ReadAllBytes(basePath & ".dbf")
        ' Exactly one .dbf row is expected; q starts at the header length plus 1, which skips that
        ' row's deletion-flag byte.
        Assert.Equal(1, BitConverter.ToInt32(d, 4))
        Dim q As Integer = BitConverter.ToInt16(d, 8) + 1
        Dim f As Integer = 32
        ' The field descriptors are 32 bytes each and end at byte 13; each field's value is cut
        ' from the row by its width, in descriptor order.
        While d(f) <> 13
            Dim name As String = Text.Encoding.ASCII.GetString(d, f, 11).TrimEnd(ChrW(0))
            Assert.Equal(AscW("C"c), CInt(d(f + 11)))
            Dim width As Integer = d(f + 16)
            s.Fields(name) = Text.Encoding.GetEncoding("ISO-8859-1").GetString(d, q, width).TrimEnd(" "c)
            q += width
            f += 32
        End While
        ' The companion files are checked as well: the .prj must name the EPSG authority code, and
        ' the .cpg must name the encoding used for the field text.
        Assert.Contains("AUTHORITY[""EPSG"",""4674""]]", File.ReadAllText(basePath & ".prj"))
        Assert.Equal("ISO-8859-1", File.ReadAllText(basePath & ".cpg"))
        Return s
    End Function

    Private Shared Function BE(b() As Byte, p As Integer) As Integer
        ' This reads four bytes most-significant first; for example, 00 00 00 36 gives 54.
        Return (CInt(b(p)) << 24) Or (CInt(b(p + 1)) << 16) Or (CInt(b(p + 2)) << 8) Or b(p + 3)
    End Function

    ''' <summary>Twice the signed area in X/Y: negative for a clockwise ring.</summary>
    Public Shared Function Winding(ring As List(Of Double())) As Double
        Dim a As Double = 0
        ' This is a shoelace sum over consecutive points, so a closed ring (last point equal to
        ' the first) covers every edge; for the clockwise square (0,0),(0,1),(1,1),(1,0),(0,0) the
        ' terms are 0, -1, -1, 0, giving -2.
        For i As Integer = 0 To ring.Count - 2
            a += ring(i)(0) * ring(i + 1)(1) - ring(i + 1)(0) * ring(i)(1)
        Next
        Return a
    End Function
End Class
