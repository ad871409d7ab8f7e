' Registers one AutoCAD command and a set of LISP-callable functions that hand work to external
' executables, modal dialogs, a spreadsheet automation server or the default browser, or that
' parse XML and binary receiver files in process. Each LISP function unpacks its ResultBuffer
' arguments by position, copies most of them into shared fields such as XDRV, XCODIGO or XARQMOD,
' does its work, and returns a ResultBuffer to the caller. Most return a short integer taken from
' the shared XRETCOD field: 1 when the work finished and 0 when an exception was caught. The
' dialog functions add a text code, and the two raw-file functions return a status string or a
' nested list instead. Values stored in the shared fields stay there after a call returns.
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports System.IO
Imports System.Xml
Imports System.Text
''' <summary>
''' Implementing IExtensionApplication lets AutoCAD call Initialize when the assembly loads and
''' Terminate on shutdown. Both are empty, so any setup happens inside each command or function.
''' </summary>
Public Class ClassMEMORIALINCRA : Implements IExtensionApplication
    Sub Initialize() Implements IExtensionApplication.Initialize

    End Sub

    Sub Terminate() Implements IExtensionApplication.Terminate

    End Sub

    ''' <summary>
    ''' The command opens FormMEMORIALINCRA as a modal dialog, so the command waits until the form
    ''' closes. Nothing is passed to the form here or read back from it.
    ''' </summary>
    <CommandMethod("5MEMORIALINCRA")>
    Public Sub NewCmd1()
        Dim form1 As New FormMEMORIALINCRA()
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(form1)
    End Sub

    ''' <summary>
    ''' Needs at least two string arguments: the program folder, stored in XDRV, and a model path,
    ''' stored in XARQMOD. With fewer than two, the array access throws before the Try, so the LISP
    ''' call fails instead of returning 0.
    ''' </summary>
    <LispFunction("FCMEMODELOUSU")>
    Public Function FCMEMODELOUSU(ByVal rbfArgs As ResultBuffer) As ResultBuffer

        Dim Ard As Array = rbfArgs.AsArray()

        Dim Xarg0 As TypedValue = Ard(0)

        XDRV = CType(Xarg0.Value, String)

        Dim Xarg1 As TypedValue = Ard(1)

        XARQMOD = CType(Xarg1.Value, String)

        Dim xDOCMOD As String = "DOC"

        ' Only a third argument is read, and it replaces the default "DOC" mode. Any arguments
        ' after the third are ignored.
        If Ard.Length > 2 Then
            Dim Xarg2 As TypedValue = Ard(2)
            xDOCMOD = CType(Xarg2.Value, String)
        End If

        Try

            ' A backslash is added after XDRV, so the folder is given without a trailing
            ' separator. For example, "C:\APP" gives "C:\APP\MEMORIAL-MODELO.exe".
            Dim XCAMEXE As String = XDRV & "\MEMORIAL-MODELO.exe"

            Dim info As New ProcessStartInfo()
            info.FileName = XCAMEXE

            ' Example: with XARQMOD "C:\m\a.xlsx" and the default mode, the command line is
            ' "SIGEF" "C:\m\a.xlsx" DOC. The mode is not quoted, so it reaches the program as one
            ' argument only if it has no spaces.
            LINHA = Chr(34) + "SIGEF" + Chr(34) + " " + Chr(34) + XARQMOD + Chr(34) + " " + xDOCMOD

            info.Arguments = LINHA
            info.CreateNoWindow = False
            info.WindowStyle = ProcessWindowStyle.Hidden
            ' Requests the shell's "runas" verb. Any exception raised while starting the program
            ' lands in the Catch, and the function returns 0.
            info.Verb = "runas"

            ' WaitForExit blocks AutoCAD until the program ends. The program's exit code is never
            ' read, so a return of 1 means only that it started and finished. Using disposes the
            ' Process object afterwards.
            Using XPROCESSO As Process = Process.Start(info)
                XPROCESSO.WaitForExit()
            End Using

            XRETCOD = 1

        Catch ex As System.Exception
            XRETCOD = 0
        End Try

        ' A LISP short integer: 1 for success, 0 for failure.
        Dim Resval As ResultBuffer = New ResultBuffer(New TypedValue(LispDataType.Int16, XRETCOD))

        Return Resval

    End Function


    ''' <summary>
    ''' All three string arguments are required: the folder for XDRV and two values passed on as the
    ''' program's two arguments. If one is missing, the call throws before the Try.
    ''' </summary>
    <LispFunction("FCMEMODELODOCXRTF")>
    Public Function FCMEMODELODOCXRTF(ByVal rbfArgs As ResultBuffer) As ResultBuffer

        Dim Ard As Array = rbfArgs.AsArray()

        Dim Xarg0 As TypedValue = Ard(0)

        XDRV = CType(Xarg0.Value, String)

        Dim Xarg1 As TypedValue = Ard(1)

        Dim xPARAM1 As String = CType(Xarg1.Value, String)

        Dim Xarg2 As TypedValue = Ard(2)

        Dim xPARAM2 As String = CType(Xarg2.Value, String)

        Try


            Dim XCAMEXE As String = XDRV & "\5MEMORIAL-MODELO-DOCXRTF.exe"

            Dim info As New ProcessStartInfo()
            info.FileName = XCAMEXE

            ' Each value is wrapped in quotes so that paths with spaces stay single arguments. For
            ' example, a and b give "a" "b".
            LINHA = Chr(34) + xPARAM1 + Chr(34) + " " + Chr(34) + xPARAM2 + Chr(34)

            info.Arguments = LINHA
            info.CreateNoWindow = False
            info.WindowStyle = ProcessWindowStyle.Hidden
            info.Verb = "runas"

            Using XPROCESSO As Process = Process.Start(info)
                XPROCESSO.WaitForExit()
            End Using

            XRETCOD = 1
            ' The message box is inside the Try and runs only after the program has exited without
            ' an exception. If starting the program fails, no box appears.
            MsgBox("MEMORIAL CRIADO COM SUCESSO!")

        Catch ex As System.Exception
            XRETCOD = 0
        End Try

        Dim Resval As ResultBuffer = New ResultBuffer(New TypedValue(LispDataType.Int16, XRETCOD))

        Return Resval

    End Function

    ''' <summary>
    ''' Converts an XML workbook file into a CSV file in the same folder with the same base name.
    ''' For example, "C:\d\lista.xml" gives "C:\d\lista.csv".
    ''' </summary>
    <LispFunction("FCMEMOXML")>
    Public Function FCMEMOMOXML(ByVal rbfArgs As ResultBuffer) As ResultBuffer

        Dim Ard As Array = rbfArgs.AsArray()

        Dim Xarg0 As TypedValue = Ard(0)

        XARQ = CType(Xarg0.Value, String)

        Try

            Dim mARQXML As String = XARQ
            ' If the argument is a bare file name, GetDirectoryName returns an empty string and
            ' Path.Combine keeps only the name. The CSV path is then relative to the current
            ' directory.
            Dim mARQCSV As String = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(mARQXML), System.IO.Path.GetFileNameWithoutExtension(mARQXML)) & ".csv"

            Dim doc As New XmlDocument()
            doc.Load(mARQXML)

            Dim root As XmlNodeList = doc.DocumentElement.ChildNodes

            ' The row container is found by fixed position: the fifth child of the root, then its
            ' first child, whose children are scanned. If the document has fewer children, an
            ' exception is thrown, the Catch runs and the function returns 0.
            Dim mlista As Object = root.Item(4).ChildNodes().Item(0).ChildNodes

            Dim mlinha As String
            ' Passing False overwrites any existing CSV instead of appending to it.
            Dim arquivo As System.IO.StreamWriter = My.Computer.FileSystem.OpenTextFileWriter(mARQCSV, False)

            For Each node As XmlNode In mlista
                ' obtém todos os elementos "row" neste nodo
                If String.Compare(node.Name, "Row") = 0 Then
                    Dim mlistac As Object = node.ChildNodes

                    mlinha = ""
                    ' Every child node of a row becomes one column, in document order. InnerText
                    ' flattens any nested markup into plain text.
                    For Each nodec As XmlNode In mlistac
                        ' A cell holding a comma or a quote is quoted, with its quotes doubled, so
                        ' it stays one column.
                        If nodec.InnerText.IndexOfAny({","c, """"c}) >= 0 Then
                            mlinha = mlinha & """" & nodec.InnerText.Replace("""", """""") & ""","
                        Else
                            mlinha = mlinha & nodec.InnerText & ","
                        End If
                    Next
                    ' TrimEnd removes every trailing comma, not just the last one. Trailing empty
                    ' cells therefore vanish: cells a, empty, empty build "a,,," which becomes
                    ' "a".
                    mlinha = mlinha.TrimEnd(",")
                    arquivo.WriteLine(mlinha)

                End If

            Next

            arquivo.Close()

            XRETCOD = 1

        Catch ex As System.Exception
            XRETCOD = 0
        End Try

        Dim Resval As ResultBuffer = New ResultBuffer(New TypedValue(LispDataType.Int16, XRETCOD))

        Return Resval
    End Function


    ''' <summary>
    ''' Takes two strings as marker coordinates, builds a map link from them and hands it to the
    ''' shell. Process.Start returns without waiting, so a return of 1 means only that the link was
    ''' handed over.
    ''' </summary>
    <LispFunction("FCMEMOUMAP")>
    Public Function FCMEMOMOUMAP(ByVal rbfArgs As ResultBuffer) As ResultBuffer

        Dim Ard As Array = rbfArgs.AsArray()

        Dim Xarg0 As TypedValue = Ard(0)

        Dim xX As String = CType(Xarg0.Value, String)

        Dim Xarg1 As TypedValue = Ard(1)

        Dim xY As String = CType(Xarg1.Value, String)

        Try

            Dim xARQHTML As String = "https://mapas-a.example/apps/Embed/index.html?webmap=WEBMAP_ID_1"
            xARQHTML += "&zoom=true"
            xARQHTML += "&previewImage=false"
            xARQHTML += "&scale=true"
            xARQHTML += "&legendlayers=true"
            xARQHTML += "&disable_scroll=false"
            xARQHTML += "&theme=light"
            ' The two values are inserted unencoded in X;Y order. For example, "-40.1" and "-9.2"
            ' give marker=-40.1;-9.2, followed by the fixed label fields added next.
            xARQHTML = xARQHTML & "&marker=" & xX & ";" & xY
            xARQHTML += ";;Ponto%20Indicado;;TOPOCAD2000"

            Dim info As Object = New ProcessStartInfo()

            info.FileName = xARQHTML
            ' With UseShellExecute, the shell opens the link in the program registered for it.
            ' Without it, Process.Start would look for an executable by that name.
            info.UseShellExecute = True
            info.CreateNoWindow = True
            info.WindowStyle = ProcessWindowStyle.Maximized

            Process.Start(info)

            XRETCOD = 1

        Catch ex As System.Exception
            XRETCOD = 0
            MsgBox("***MAPA NÃO PODE SER ABERTO***")
        End Try

        Dim Resval As ResultBuffer = New ResultBuffer(New TypedValue(LispDataType.Int16, XRETCOD))

        Return Resval

    End Function


    ''' <summary>
    ''' Opens a second map link with a fixed extent and fixed marker coordinates. The LISP arguments
    ''' are not read, so every call opens the same view.
    ''' </summary>
    <LispFunction("FCMEMOUMAPX")>
    Public Function FCMEMOMOUMAPX(ByVal rbfArgs As ResultBuffer) As ResultBuffer


        Dim xX As String = "-40.482"
        Dim xY As String = "-9.44"

        Try

            Dim xARQHTML As String = "http://mapas-b.example/apps/Embed/index.html?webmap=WEBMAP_ID_2"
            xARQHTML += "&extent=-40.6581,-9.5392,-40.2989,-9.341"
            xARQHTML += "&zoom=true&previewImage=false&scale=true&search=true&searchextent=true&legendlayers=true&disable_scroll=false&theme=light"
            xARQHTML += "&marker=" & xX & ";" & xY & ";;%C3%81rea%20de%20refer%C3%AAncia%20da%20pesquisa%20(TopoCAD2000)XX.;;%C3%81rea%20EstudoX"

            Dim info As Object = New ProcessStartInfo()

            info.FileName = xARQHTML
            info.UseShellExecute = True
            info.CreateNoWindow = True
            info.WindowStyle = ProcessWindowStyle.Maximized

            Process.Start(info)

            XRETCOD = 1

        Catch ex As System.Exception
            XRETCOD = 0
            MsgBox("***MAPA NÃO PODE SER ABERTO***")
        End Try

        Dim Resval As ResultBuffer = New ResultBuffer(New TypedValue(LispDataType.Int16, XRETCOD))

        Return Resval

    End Function

    ''' <summary>
    ''' Requires three strings: the folder for XDRV and two paths stored in XMODDOC and XMODXLS,
    ''' which are passed quoted to the executable. No WindowStyle is set here, unlike the earlier
    ''' launchers, so the program's window opens normally.
    ''' </summary>
    <LispFunction("FCMEMOMODELOI")>
    Public Function FCMEMOMODELOI(ByVal rbfArgs As ResultBuffer) As ResultBuffer

        Dim Ard As Array = rbfArgs.AsArray()

        Dim Xarg0 As TypedValue = Ard(0)

        XDRV = CType(Xarg0.Value, String)

        Dim Xarg1 As TypedValue = Ard(1)

        XMODDOC = CType(Xarg1.Value, String)

        Dim Xarg2 As TypedValue = Ard(2)

        XMODXLS = CType(Xarg2.Value, String)

        Try


            Dim XCAMEXE As String = XDRV & "\5MEMORIAL-MODELO-DOC.EXE"

            Dim info As New ProcessStartInfo()
            info.FileName = XCAMEXE

            LINHA = Chr(34) + XMODDOC + Chr(34) + " " + Chr(34) + XMODXLS + Chr(34)

            info.Arguments = LINHA
            info.Verb = "runas"

            Using XPROCESSO As Process = Process.Start(info)
                XPROCESSO.WaitForExit()
            End Using

            XRETCOD = 1

        Catch ex As System.Exception
            XRETCOD = 0
        End Try

        Dim Resval As ResultBuffer = New ResultBuffer(New TypedValue(LispDataType.Int16, XRETCOD))

        Return Resval

    End Function

    ''' <summary>
    ''' Fills a spreadsheet through the office UNO automation server. The first argument is the
    ''' spreadsheet file, which is loaded, filled and saved in place. The second is a
    ''' semicolon-separated text file: its first line holds header fields and every later line one
    ''' vertex row. Nothing catches exceptions from creating the server, loading or storing, so
    ''' those errors reach the LISP caller. A completed call returns 1.
    ''' </summary>
    <LispFunction("FCODSVB")>
    Public Function FCODSVB(ByVal rbfArgs As ResultBuffer) As ResultBuffer

        Dim Ard As Array = rbfArgs.AsArray()

        Dim Xarg0 As TypedValue = Ard(0)

        XARQ1 = CType(Xarg0.Value, String)

        Dim Xarg1 As TypedValue = Ard(1)

        XARQ2 = CType(Xarg1.Value, String)

        'CRIAR OBJECTO OPEN OFFICE
        Dim Args(1) As Object : Dim oServiceManager, oDesktop, oDocument As Object
        ' CreateObject late-binds to the registered service manager. Every call made on the
        ' objects it returns is resolved only at run time.
        oServiceManager = CreateObject("com.sun.star.ServiceManager")
        oDesktop = oServiceManager.createInstance("com.sun.star.frame.Desktop")
        oDocument = oDesktop.loadComponentFromURL("file:///" & Replace(XARQ1, "\", "/"), "_blank", 0, Args)

        'ABRIR ARQUIVO TXT DE VERTICES
        Dim line As String
        ' File number 1 is fixed, so no other file may be open under that number during this call.
        ' It is closed even when a short vertex line or the spreadsheet throws.
        FileOpen(1, XARQ2, OpenMode.Input)
        Try
            line = LineInput(1)

            ' The header line needs at least five fields. Field 0 picks the vertex sheet, and
            ' fields 1 to 4 are written to the first sheet after Mid cuts a fixed-length prefix
            ' off each.
            Dim Words() As String = line.Split(";")

            Dim oSheet As Object = oDocument.getSheets().getByIndex(0)

            'NOME DA PARCELA
            Dim xNOME As String = Mid(Words(1), 4)
            ' getCellByPosition takes the column first and then the row, both zero-based, so (1,
            ' 5) is cell B6.
            oSheet.getCellByPosition(1, 5).SetString(xNOME)

            'NUMERO MATRICULA
            Dim xNUMERO As String = Mid(Words(2), 5)
            oSheet.getCellByPosition(1, 9).SetString(xNUMERO)

            'NOME COMARCA
            Dim xCOMARCA As String = Mid(Words(3), 5)
            oSheet.getCellByPosition(1, 14).SetString(xCOMARCA)

            'UF ESTADO
            Dim xUF As String = Mid(Words(4), 5)
            oSheet.getCellByPosition(1, 16).SetString(xUF)

            ' Field 0 minus its first two characters is the zero-based index of the sheet that
            ' receives the vertex rows, and Int drops any fraction. For example, "S=2" selects the
            ' third sheet.
            Dim xsheet As Integer = CInt(Int(Mid(Words(0), 3)))
            Dim oSheetX As Object = oDocument.getSheets().getByIndex(xsheet)
            ' Vertex rows start at zero-based row 11, sheet row 12, and move down one row per
            ' input line with no upper limit.
            Dim xrow As Integer = 11

            ' Both properties are set on the first sheet, not on the vertex sheet.
            oSheet.IsVisible = True
            oSheet.IsActive = True

            ' Each remaining line must split into at least twelve fields. Fields 0 to 11 are
            ' written as text to columns A to L, and any later fields are ignored.
            While Not EOF(1)
                line = LineInput(1)
                Words = line.Split(";")
                oSheetX.getCellByPosition(0, xrow).SetString(Words(0))
                oSheetX.getCellByPosition(1, xrow).SetString(Words(1))
                oSheetX.getCellByPosition(2, xrow).SetString(Words(2))
                oSheetX.getCellByPosition(3, xrow).SetString(Words(3))
                oSheetX.getCellByPosition(4, xrow).SetString(Words(4))
                oSheetX.getCellByPosition(5, xrow).SetString(Words(5))
                oSheetX.getCellByPosition(6, xrow).SetString(Words(6))
                oSheetX.getCellByPosition(7, xrow).SetString(Words(7))
                oSheetX.getCellByPosition(8, xrow).SetString(Words(8))
                oSheetX.getCellByPosition(9, xrow).SetString(Words(9))
                oSheetX.getCellByPosition(10, xrow).SetString(Words(10))
                oSheetX.getCellByPosition(11, xrow).SetString(Words(11))

                xrow = xrow + 1
            End While

        Finally
            FileClose(1)
        End Try
        ' store saves to the URL the document was loaded from. It runs only after the text file
        ' has been closed and every line written.
        oDocument.store()

        XRETCOD = 1

        Dim Resval As ResultBuffer = New ResultBuffer(New TypedValue(LispDataType.Int16, XRETCOD))

        Return Resval

    End Function
    ''' <summary>
    ''' Stores the single argument in XDRV before showing FormRIDIGITAL modally. It returns a
    ''' two-item result: XRETCOD as a short integer followed by XCODRID as text.
    ''' </summary>
    <LispFunction("FCRIDIGITAL")>
    Public Function FCRIDIGITAL(ByVal rbfArgs As ResultBuffer) As ResultBuffer

        Dim Ard As Array = rbfArgs.AsArray()

        Dim Xarg0 As TypedValue = Ard(0)

        XDRV = CType(Xarg0.Value, String)

        Dim dlg As New FormRIDIGITAL()
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(dlg)

        ' Both returned values are the shared fields as they stand
        ' once ShowModalDialog returns.
        Dim Resval As ResultBuffer = New ResultBuffer(New TypedValue(LispDataType.Int16, XRETCOD), New TypedValue(LispDataType.Text, XCODRID))

        Return Resval
    End Function
    ''' <summary>
    ''' Follows the same pattern as FCRIDIGITAL, but uses FormPARCELAINCRA and returns XCODIGOI as
    ''' the text item.
    ''' </summary>
    <LispFunction("FCPARCELAINCRA")>
    Public Function FCPARCELAINCRA(ByVal rbfArgs As ResultBuffer) As ResultBuffer

        Dim Ard As Array = rbfArgs.AsArray()

        Dim Xarg0 As TypedValue = Ard(0)

        XDRV = CType(Xarg0.Value, String)

        Dim dlg As New FormPARCELAINCRA()
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(dlg)

        Dim Resval As ResultBuffer = New ResultBuffer(New TypedValue(LispDataType.Int16, XRETCOD), New TypedValue(LispDataType.Text, XCODIGOI))

        Return Resval
    End Function


    ''' <summary>
    ''' Follows the same pattern again, with FormPARCELASIGEF, and returns XRETCOD and XCODIGO.
    ''' </summary>
    <LispFunction("FCPARCELA")>
    Public Function FCPARCELA(ByVal rbfArgs As ResultBuffer) As ResultBuffer

        Dim Ard As Array = rbfArgs.AsArray()

        Dim Xarg0 As TypedValue = Ard(0)

        XDRV = CType(Xarg0.Value, String)

        Dim dlg As New FormPARCELASIGEF()
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(dlg)

        Dim Resval As ResultBuffer = New ResultBuffer(New TypedValue(LispDataType.Int16, XRETCOD), New TypedValue(LispDataType.Text, XCODIGO))

        Return Resval

    End Function

    ''' <summary>
    ''' Sets XDRV and XCODIGO from the two arguments before the dialog opens, so both hold the new
    ''' values while it runs. Only XRETCOD is returned.
    ''' </summary>
    <LispFunction("FCPARCELACSV")>
    Public Function FCPARCELACSV(ByVal rbfArgs As ResultBuffer) As ResultBuffer

        Dim Ard As Array = rbfArgs.AsArray()

        Dim Xarg0 As TypedValue = Ard(0)

        XDRV = CType(Xarg0.Value, String)

        Dim Xarg1 As TypedValue = Ard(1)

        XCODIGO = CType(Xarg1.Value, String)

        Dim dlg As New FormPARCELASIGEFCSV()
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(dlg)

        Dim Resval As ResultBuffer = New ResultBuffer(New TypedValue(LispDataType.Int16, XRETCOD))

        Return Resval

    End Function

    <LispFunction("FCPARCELACSVX")>
    Public Function FCPARCELACSVX(ByVal rbfArgs As ResultBuffer) As ResultBuffer

        Dim Ard As Array = rbfArgs.AsArray()

        Dim Xarg0 As TypedValue = Ard(0)

        XDRV = CType(Xarg0.Value, String)

        Dim Xarg1 As TypedValue = Ard(1)

        XCODIGO = CType(Xarg1.Value, String)

        Try

            ' No separator is added here, so XDRV must already end with a backslash. For example,
            ' "C:\APP\" gives "C:\APP\SIGEF\CONSULTASIGEF.EXE", unlike the launchers above that
            ' add one themselves.
            Dim XCAMEXE As String = XDRV & "SIGEF\CONSULTASIGEF.EXE"

            Dim info As New ProcessStartInfo()
            info.FileName = XCAMEXE

            ' The code is the whole command line and is not quoted, so a code containing spaces
            ' reaches the program as several arguments.
            info.Arguments = XCODIGO
            info.Verb = "runas"

            Using XPROCESSO As Process = Process.Start(info)
                XPROCESSO.WaitForExit()
            End Using

            XRETCOD = 1

        Catch ex As System.Exception
            XRETCOD = 0
        End Try

        Dim Resval As ResultBuffer = New ResultBuffer(New TypedValue(LispDataType.Int16, XRETCOD))

        Return Resval

    End Function

    ''' <summary>
    ''' Ignores its arguments and runs a fixed executable with fixed arguments, first showing the
    ''' path and command line in a message box. Starting and waiting are inside the Try, so a
    ''' missing executable shows the exception text and the function returns 0.
    ''' </summary>
    <LispFunction("XHEADERWRITER")> Public Function XHEADERWRITER(ByVal rbfArgs As ResultBuffer) As ResultBuffer

        Dim MHEADER As String = "D:\PERFIS2000QMDXLS\HEADERWRITER.EXE"
        ' The resulting command line is four quoted literals followed by an unquoted 1.
        Dim PARAM As String = Chr(34) & "RELATO_LISTAS.XLSX" & Chr(34) & " " & Chr(34) & "AAA" & Chr(34) & " " & Chr(34) & "BBB" & Chr(34) & " " & Chr(34) & "CCC" & Chr(34) & " " & "1"

        MsgBox(MHEADER & " * " & PARAM)

        Dim info As New ProcessStartInfo()
        info.FileName = MHEADER
        info.Arguments = PARAM
        info.Verb = "runas"

        Try
            Using XPROCESSO As Process = Process.Start(info)
                XPROCESSO.WaitForExit()
            End Using

            XRETCOD = 1

            MsgBox("PARCELA CONSULTADA COM SUCESSO!")
        Catch ex As System.Exception
            XRETCOD = 0
            MsgBox(ex.Message)
        End Try

        Dim Resval As ResultBuffer = New ResultBuffer(New TypedValue(LispDataType.Int16, XRETCOD))

        Return Resval

    End Function

    ''' <summary>
    ''' Returns a string, not a status code. On success it is "OK|serial|product|mode". Otherwise it
    ''' is a message starting with "ERRO:" that names the first check that failed or gives the
    ''' exception text. Only the first argument is read, and it is trimmed before use.
    ''' </summary>
    <LispFunction("VALNERORAWCHECK")>
    Public Function VALNERORAWCHECK(ByVal rbArgs As ResultBuffer) As Object
        Dim vals As TypedValue() = rbArgs.AsArray()
        If vals.Length < 1 Then Return "ERRO:Informe o caminho do arquivo RAW"
        Dim xRAW As String = vals(0).Value.ToString().Trim()

        If Not System.IO.File.Exists(xRAW) Then Return "ERRO:Arquivo nao encontrado: " & xRAW

        Try
            ' 1. Verificar assinatura GPS
            Dim sig(2) As Byte
            ' For a file shorter than three bytes, Read fills fewer than three bytes and the rest
            ' stay zero, so the signature test fails.
            Using fs As New System.IO.FileStream(xRAW, System.IO.FileMode.Open, System.IO.FileAccess.Read)
                fs.Read(sig, 0, 3)
            End Using
            If sig(0) <> 71 OrElse sig(1) <> 80 OrElse sig(2) <> 83 Then ' "GPS"
                Return "ERRO:Assinatura invalida (nao e arquivo GPS Hi-Target)"
            End If

            ' 2. Verificar presença de pontos (HSD = header de posição)
            Dim fileBytes() As Byte = System.IO.File.ReadAllBytes(xRAW)
            Dim hsdTag() As Byte = {72, 83, 68} ' "HSD"
            Dim hasPoints As Boolean = False
            ' The loop stops at Length - 4. A tag whose three bytes are the last three of the file
            ' is therefore not found, and a file shorter than four bytes skips the loop entirely.
            For i As Integer = 0 To fileBytes.Length - 4
                If fileBytes(i) = hsdTag(0) AndAlso fileBytes(i + 1) = hsdTag(1) AndAlso fileBytes(i + 2) = hsdTag(2) Then
                    hasPoints = True
                    Exit For
                End If
            Next
            If Not hasPoints Then Return "ERRO:Nenhum registro de posicao (HSD) encontrado"

            ' 3. Extrair info: serial, produto, verificar base
            Dim serial As String = ExtractString(fileBytes, "Hi-Target:")
            Dim produto As String = ExtractString(fileBytes, "B0")
            ' The base mode is reported if the text occurs anywhere in the file.
            Dim hasBase As Boolean = ContainsSequence(fileBytes, System.Text.Encoding.ASCII.GetBytes("set_base"))

            Return String.Format("OK|{0}|{1}|{2}", serial, produto, If(hasBase, "Base+Rover", "Rover"))
        Catch ex As System.Exception
            Return "ERRO:" & ex.Message
        End Try
    End Function

    ''' <summary>
    ''' Returns one LISP list holding a sub-list for each accepted position record. It returns
    ''' Nothing when the argument is missing, the file does not exist, no tag is found or any
    ''' exception occurs.
    ''' </summary>
    <LispFunction("VALNERORAWREAD")>
    Public Function VALNERORAWREAD(ByVal rbArgs As ResultBuffer) As Object
        Dim vals As TypedValue() = rbArgs.AsArray()
        If vals.Length < 1 Then Return Nothing
        Dim xRAW As String = vals(0).Value.ToString().Trim()

        If Not System.IO.File.Exists(xRAW) Then Return Nothing

        Try
            ' 1. Ler arquivo inteiro
            Dim fileBytes() As Byte = System.IO.File.ReadAllBytes(xRAW)
            Dim hsdTag() As Byte = {72, 83, 68} ' "HSD"

            ' 2. Encontrar todos os offsets de HSD
            Dim hsdOffsets As New System.Collections.Generic.List(Of Integer)
            ' Every occurrence of the tag is recorded, including ones near the end of the file
            ' that lack enough bytes for a record; those are skipped later. The scan has the same
            ' Length - 4 bound as in VALNERORAWCHECK.
            For i As Integer = 0 To fileBytes.Length - 4
                If fileBytes(i) = hsdTag(0) AndAlso fileBytes(i + 1) = hsdTag(1) AndAlso fileBytes(i + 2) = hsdTag(2) Then
                    hsdOffsets.Add(i)
                End If
            Next
            If hsdOffsets.Count = 0 Then Return Nothing

            ' 3. Encontrar offsets de "Hi-Target" para associar serials
            Dim serialTag() As Byte = System.Text.Encoding.ASCII.GetBytes("Hi-Target")
            Dim serialOffsets As New System.Collections.Generic.List(Of Integer)
            ' This scan checks every start position up to the last one where the whole tag fits.
            For i As Integer = 0 To fileBytes.Length - serialTag.Length
                Dim match As Boolean = True
                For j As Integer = 0 To serialTag.Length - 1
                    If fileBytes(i + j) <> serialTag(j) Then
                        match = False
                        Exit For
                    End If
                Next
                If match Then serialOffsets.Add(i)
            Next

            ' 4. Processar cada ponto
            Dim resultBuf As New Autodesk.AutoCAD.DatabaseServices.ResultBuffer()
            ' The outer ListBegin and ListEnd always wrap the result, so if no record passes, LISP
            ' receives an empty list.
            resultBuf.Add(New Autodesk.AutoCAD.DatabaseServices.TypedValue(LispDataType.ListBegin, Nothing))

            Dim ptIdx As Integer = 0
            For idx As Integer = 0 To hsdOffsets.Count - 1
                Dim hsdOff As Integer = hsdOffsets(idx)
                ' A record needs 37 bytes from its tag, because the third double at offset 29 ends
                ' at byte 37. For example, a tag at offset 100 needs a file of at least 137 bytes;
                ' otherwise it is skipped.
                If hsdOff + 29 + 8 > fileBytes.Length Then Continue For

                Dim latRad As Double = ReadDoubleBE(fileBytes, hsdOff + 13)
                Dim lonRad As Double = ReadDoubleBE(fileBytes, hsdOff + 21)
                Dim hGeom As Double = ReadDoubleBE(fileBytes, hsdOff + 29)

                ' The multiplier converts radians to degrees. For example, -0.1647 gives about
                ' -9.44.
                Dim latDeg As Double = latRad * (180.0 / Math.PI)
                Dim lonDeg As Double = lonRad * (180.0 / Math.PI)

                ' Validação basic: Brasil area
                If latDeg < -35 OrElse latDeg > 5 OrElse lonDeg < -75 OrElse lonDeg > -28 Then
                    Continue For
                End If

                ' Determinar nome do ponto: se tem "set_base" no bloco serial, é BASE
                Dim pointName As String = ""
                Dim desc As String = ""
                ' Record idx is paired by list position with tag-string occurrence idx-1, not with
                ' the nearest one. Record 0, or any record without such an occurrence, searches
                ' from byte 0. If that occurrence lies after the record, ExtractRange returns an
                ' empty block.
                Dim serialRange As Integer = If(idx > 0 AndAlso idx - 1 < serialOffsets.Count, serialOffsets(idx - 1), 0)
                Dim blockBytes() As Byte = ExtractRange(fileBytes, serialRange, hsdOff)

                ' Base records do not advance ptIdx. For example, records in the order base,
                ' point, point are named BASE, PT01, PT02. "D2" pads to at least two digits, so
                ' the hundredth point is PT100.
                If ContainsSequence(blockBytes, System.Text.Encoding.ASCII.GetBytes("set_base")) Then
                    pointName = "BASE"
                    desc = "BASE"
                Else
                    ptIdx += 1
                    pointName = "PT" & ptIdx.ToString("D2")
                    ' The description is "lote" if the block contains that text anywhere, and
                    ' empty otherwise.
                    desc = If(ContainsSequence(blockBytes, System.Text.Encoding.ASCII.GetBytes("lote")), "lote", "")
                End If

                ' 5. Montar lista LISP: (nome lat lon h desc)
                resultBuf.Add(New Autodesk.AutoCAD.DatabaseServices.TypedValue(LispDataType.ListBegin, Nothing)) ' Abre sub-lista
                resultBuf.Add(New Autodesk.AutoCAD.DatabaseServices.TypedValue(LispDataType.Text, pointName))     ' String: nome
                resultBuf.Add(New Autodesk.AutoCAD.DatabaseServices.TypedValue(LispDataType.Double, latDeg))         ' Real: lat
                resultBuf.Add(New Autodesk.AutoCAD.DatabaseServices.TypedValue(LispDataType.Double, lonDeg))         ' Real: lon
                resultBuf.Add(New Autodesk.AutoCAD.DatabaseServices.TypedValue(LispDataType.Double, hGeom))          ' Real: altura
                resultBuf.Add(New Autodesk.AutoCAD.DatabaseServices.TypedValue(LispDataType.Text, desc))           ' String: descricao
                resultBuf.Add(New Autodesk.AutoCAD.DatabaseServices.TypedValue(LispDataType.ListEnd, Nothing))        ' Fecha sub-lista
            Next

            resultBuf.Add(New Autodesk.AutoCAD.DatabaseServices.TypedValue(LispDataType.ListEnd, Nothing)) ' Fecha lista principal
            Return resultBuf
        Catch ex As System.Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Copies eight bytes starting at offset and reverses them on little-endian hosts, so the first
    ''' byte is read as the most significant. The caller must keep offset + 8 within the array, or
    ''' Array.Copy throws.
    ''' </summary>
    Private Function ReadDoubleBE(ByVal data As Byte(), ByVal offset As Integer) As Double
        Dim bytes(7) As Byte
        Array.Copy(data, offset, bytes, 0, 8)
        If BitConverter.IsLittleEndian Then Array.Reverse(bytes)
        Return BitConverter.ToDouble(bytes, 0)
    End Function

    ''' <summary>
    ''' Finds the first exact ASCII match of the tag. From the start of the match it reads at most
    ''' 32 bytes and stops at a zero byte. Bytes outside 32 to 126 are skipped without ending the
    ''' read, and the result is trimmed. For example, "B0" followed by "X1", a byte 9, "2" and then
    ''' a zero byte gives "B0X12".
    ''' </summary>
    Private Function ExtractString(ByVal data As Byte(), ByVal tag As String) As String
        Dim tagBytes() As Byte = System.Text.Encoding.ASCII.GetBytes(tag)
        For i As Integer = 0 To data.Length - tagBytes.Length
            Dim match As Boolean = True
            For j As Integer = 0 To tagBytes.Length - 1
                If data(i + j) <> tagBytes(j) Then
                    match = False
                    Exit For
                End If
            Next
            If match Then
                ' Encontrou tag, ler string ASCII até null ou não-print
                Dim sb As New System.Text.StringBuilder()
                For k As Integer = i To data.Length - 1
                    If data(k) = 0 OrElse k >= i + 32 Then Exit For
                    If data(k) >= 32 AndAlso data(k) < 127 Then sb.Append(Chr(data(k)))
                Next
                Return sb.ToString().Trim()
            End If
        Next
        Return ""
    End Function

    ''' <summary>
    ''' Uses a brute-force search. An empty sequence matches at position 0 and returns True. Data
    ''' shorter than the sequence skips the loop and returns False.
    ''' </summary>
    Private Function ContainsSequence(ByVal data As Byte(), ByVal seq As Byte()) As Boolean
        For i As Integer = 0 To data.Length - seq.Length
            Dim match As Boolean = True
            For j As Integer = 0 To seq.Length - 1
                If data(i + j) <> seq(j) Then
                    match = False
                    Exit For
                End If
            Next
            If match Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Returns the bytes from startIdx up to but not including endIdx. When endIdx is at or before
    ''' startIdx, len is 0 and Dim result(-1) creates an empty array.
    ''' </summary>
    Private Function ExtractRange(ByVal data As Byte(), ByVal startIdx As Integer, ByVal endIdx As Integer) As Byte()
        Dim len As Integer = Math.Max(0, endIdx - startIdx)
        Dim result(len - 1) As Byte
        If len > 0 Then Array.Copy(data, startIdx, result, 0, len)
        Return result
    End Function
End Class
