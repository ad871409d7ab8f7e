' Exposes coordinate conversions to BricsCAD LISP: each function unpacks positional arguments from
' a ResultBuffer into shared class fields, then either calls in-process conversion routines or
' uses an external batch tool through text files. For the file-based routes, one line of two
' space-separated coordinates is written under XDRV's GDAL folder, a batch file is run and waited
' on, and the first line of a result file is read back. A Try block wraps everything from the file
' write onward, and any exception there yields zero coordinates with status 0. FXEPSG turns the
' numeric IDs that FCUTMUTM4 receives into the codes passed to the batch.
Imports System.IO
Imports System.Runtime.InteropServices
Imports Teigha.Runtime
Imports Teigha.DatabaseServices
Imports Bricscad.ApplicationServices
Imports Bricscad.EditorInput
Imports System.Windows.Forms
Imports Microsoft.VisualBasic.Interaction
Imports System.Globalization
Imports Microsoft.VisualBasic.ApplicationServices
Imports Teigha.Geometry
Partial Public Class ClassELTANEX
    Implements Teigha.Runtime.IExtensionApplication

    ''' <summary>
    ''' Argument order is drive/folder prefix, integer ID stored in IDAT, then X and Y as text; the
    ''' result list is latitude, longitude and a status flag, both coordinates staying text.
    ''' </summary>
    <LispFunction("FCUTMGEO4")> _
    Public Function FCUTMGEO4(rbfArgs As Teigha.DatabaseServices.ResultBuffer) As Teigha.DatabaseServices.ResultBuffer
        ' XDRV is joined directly to file names, so it must already end with a path separator.
        Dim adsArr As System.Array = rbfArgs.AsArray()
        XDRV = CStr(DirectCast(adsArr.GetValue(0), Teigha.DatabaseServices.TypedValue).Value)
        IDAT = CInt(DirectCast(adsArr.GetValue(1), Teigha.DatabaseServices.TypedValue).Value)
        Dim VSUTMX As String = CStr(DirectCast(adsArr.GetValue(2), Teigha.DatabaseServices.TypedValue).Value)
        Dim VSUTMY As String = CStr(DirectCast(adsArr.GetValue(3), Teigha.DatabaseServices.TypedValue).Value)
        ' Commas become points so that input typed as "512345,67" reaches the tool as "512345.67";
        ' a value with a thousands separator would pick up an extra point.
        VSUTMX = VSUTMX.Replace(",", ".")
        VSUTMY = VSUTMY.Replace(",", ".")
        Try
            ' FXDATUM runs before XDATUM is read into the command line below.
            FXDATUM()
            ARQTXT = XDRV & "GDAL\\UTMGEO3-UTM.TXT"
            Dim fd2 As StreamWriter = New StreamWriter(ARQTXT)
            LINHA = VSUTMX & " " & VSUTMY
            fd2.Write(LINHA)
            fd2.Close()
            ' Status is set to 1 before the process runs; any later exception sends control to the
            ' Catch block, which resets it to 0.
            RETCOD = 1
            Dim RUNCMD As String = XDRV & "GDAL3-UTMGEO.BAT"
            ' The quoted batch path is followed by XDATUM, giving a command such as /c
            ' "<XDRV>GDAL3-UTMGEO.BAT" <XDATUM>; the working directory below makes relative paths
            ' inside the batch resolve against XDRV.
            Dim proInfo As System.Diagnostics.ProcessStartInfo = New System.Diagnostics.ProcessStartInfo("cmd.exe", "/c """ & RUNCMD & """ " & XDATUM)
            proInfo.WorkingDirectory = XDRV
            proInfo.CreateNoWindow = True
            proInfo.WindowStyle = System.Diagnostics.ProcessWindowStyle.Hidden
            proInfo.UseShellExecute = False
            Dim XPROC As System.Diagnostics.Process = System.Diagnostics.Process.Start(proInfo)
            ' Blocks until the batch finishes, so the result file is read only after the tool has
            ' written it; the exit code is not inspected.
            XPROC.WaitForExit()
            XPROC.Dispose()
            ARQTXT = XDRV & "GDAL\\UTMGEO3-GEOX.TXT"
            Dim fd1 As StreamReader = New StreamReader(ARQTXT)
            LINHA = fd1.ReadLine()
            fd1.Close()
            ' A line such as "-8.61 41.15" splits into two fields; fewer than two fields, or a
            ' Nothing line from an empty file, throws and lands in the Catch block.
            Dim words() = LINHA.Split(" ")
            VVLON = words(0)
            VVLAT = words(1)
        Catch
            ' On failure both coordinates become "0" with status 0, so callers must test the flag
            ' rather than the values.
            RETCOD = 0
            VVLON = "0"
            VVLAT = "0"
        End Try
        ' Latitude (second field of the result) is returned before longitude (first field).
        Return New Teigha.DatabaseServices.ResultBuffer(New Teigha.DatabaseServices.TypedValue(LispDataType.Text, VVLAT), New Teigha.DatabaseServices.TypedValue(LispDataType.Text, VVLON), New Teigha.DatabaseServices.TypedValue(LispDataType.Int16, RETCOD))

    End Function
    ''' <summary>
    ''' Maps IDs 4 to 17 to fixed code strings, for example 16 gives "2154"; any other ID, including
    ''' 1 to 3, returns an empty string.
    ''' </summary>
    Public Function FXEPSG(ByVal ID As Integer) As String
        Dim PROJBRC As String = ""
        If ID = 4 Then PROJBRC = "27493"
        If ID = 5 Then PROJBRC = "3763"
        If ID = 6 Then PROJBRC = "27561"
        If ID = 7 Then PROJBRC = "3942"
        If ID = 8 Then PROJBRC = "3943"
        If ID = 9 Then PROJBRC = "3944"
        If ID = 10 Then PROJBRC = "3945"
        If ID = 11 Then PROJBRC = "3946"
        If ID = 12 Then PROJBRC = "3947"
        If ID = 13 Then PROJBRC = "3948"
        If ID = 14 Then PROJBRC = "3949"
        If ID = 15 Then PROJBRC = "3950"
        If ID = 16 Then PROJBRC = "2154"
        If ID = 17 Then PROJBRC = "6282"
        FXEPSG = PROJBRC
    End Function
    ''' <summary>
    ''' Same pipeline as FCUTMGEO4 in the reverse direction, but longitude and latitude arrive as
    ''' numbers.
    ''' </summary>
    <LispFunction("FCGEOUTM4")> _
    Public Function FCGEOUTM4(rbfArgs As Teigha.DatabaseServices.ResultBuffer) As Teigha.DatabaseServices.ResultBuffer
        Dim adsArr As System.Array = rbfArgs.AsArray()
        XDRV = CStr(DirectCast(adsArr.GetValue(0), Teigha.DatabaseServices.TypedValue).Value)
        IDAT = CInt(DirectCast(adsArr.GetValue(1), Teigha.DatabaseServices.TypedValue).Value)
        GEOE = CDbl(DirectCast(adsArr.GetValue(2), Teigha.DatabaseServices.TypedValue).Value)
        GEON = CDbl(DirectCast(adsArr.GetValue(3), Teigha.DatabaseServices.TypedValue).Value)
        Try
            FXDATUM()
            ARQTXT = XDRV & "GDAL\\GEOUTM3-GEO.TXT"
            Dim fd2 As StreamWriter = New StreamWriter(ARQTXT)
            ' Invariant culture keeps a point as the decimal separator whatever the Windows
            ' regional settings, so the tool always sees, e.g., "-8.61 41.15".
            LINHA = GEOE.ToString(CultureInfo.InvariantCulture) & " " & GEON.ToString(CultureInfo.InvariantCulture)
            fd2.Write(LINHA)
            fd2.Close()
            RETCOD = 1
            Dim RUNCMD As String = XDRV & "GDAL3-GEOUTM.BAT"
            Dim proInfo As System.Diagnostics.ProcessStartInfo = New System.Diagnostics.ProcessStartInfo("cmd.exe", "/c """ & RUNCMD & """ " & XDATUM)
            proInfo.WorkingDirectory = XDRV
            proInfo.CreateNoWindow = True
            proInfo.WindowStyle = System.Diagnostics.ProcessWindowStyle.Hidden
            proInfo.UseShellExecute = False
            Dim XPROC As System.Diagnostics.Process = System.Diagnostics.Process.Start(proInfo)
            XPROC.WaitForExit()
            XPROC.Dispose()
            ARQTXT = XDRV & "GDAL\\GEOUTM3-UTMX.TXT"
            Dim fd1 As StreamReader = New StreamReader(ARQTXT)
            LINHA = fd1.ReadLine()
            fd1.Close()
            Dim words() = LINHA.Split(" ")
            VVUTMX = words(0)
            VVUTMY = words(1)
        Catch
            RETCOD = 0
            VVUTMX = "0"
            VVUTMY = "0"
        End Try
        ' Y is returned before X; both are the text fields read from the result file.
        Return New Teigha.DatabaseServices.ResultBuffer(New Teigha.DatabaseServices.TypedValue(LispDataType.Double, VVUTMY), New Teigha.DatabaseServices.TypedValue(LispDataType.Double, VVUTMX), New Teigha.DatabaseServices.TypedValue(LispDataType.Int16, RETCOD))
    End Function


    ''' <summary>
    ''' Uses its own input, output and batch file names. It starts the batch directly with XDATUM as
    ''' its only argument and leaves the working directory and shell-execute setting at their
    ''' defaults, unlike the cmd.exe-wrapped variants.
    ''' </summary>
    <LispFunction("FCGEOUTM3")> _
   Public Function FCGEOUTM3(rbfArgs As Teigha.DatabaseServices.ResultBuffer) As Teigha.DatabaseServices.ResultBuffer
        Dim adsArr As System.Array = rbfArgs.AsArray()
        XDRV = CStr(DirectCast(adsArr.GetValue(0), Teigha.DatabaseServices.TypedValue).Value)
        IDAT = CInt(DirectCast(adsArr.GetValue(1), Teigha.DatabaseServices.TypedValue).Value)
        GEOE = CDbl(DirectCast(adsArr.GetValue(2), Teigha.DatabaseServices.TypedValue).Value)
        GEON = CDbl(DirectCast(adsArr.GetValue(3), Teigha.DatabaseServices.TypedValue).Value)
        Try
            FXDATUM()
            ARQTXT = XDRV & "GDAL\\GEOUTM-GEO.TXT"
            Dim fd2 As StreamWriter = New StreamWriter(ARQTXT)
            LINHA = GEOE.ToString(CultureInfo.InvariantCulture) & " " & GEON.ToString(CultureInfo.InvariantCulture)
            fd2.Write(LINHA)
            fd2.Close()
            RETCOD = 1
            Dim RUNCMD As String = XDRV & "GDAL-GEOUTM.BAT"
            Dim proInfo As System.Diagnostics.ProcessStartInfo = New System.Diagnostics.ProcessStartInfo(RUNCMD, XDATUM)
            proInfo.CreateNoWindow = True
            proInfo.WindowStyle = System.Diagnostics.ProcessWindowStyle.Hidden
            Dim XPROC As System.Diagnostics.Process = System.Diagnostics.Process.Start(proInfo)
            XPROC.WaitForExit()
            XPROC.Dispose()
            ARQTXT = XDRV & "GDAL\\GEOUTM-UTMX.TXT"
            Dim fd1 As StreamReader = New StreamReader(ARQTXT)
            LINHA = fd1.ReadLine()
            fd1.Close()
            Dim words() = LINHA.Split(" ")
            VVUTMX = words(0)
            VVUTMY = words(1)
        Catch
            RETCOD = 0
            VVUTMX = "0"
            VVUTMY = "0"
        End Try
        Return New Teigha.DatabaseServices.ResultBuffer(New Teigha.DatabaseServices.TypedValue(LispDataType.Double, VVUTMY), New Teigha.DatabaseServices.TypedValue(LispDataType.Double, VVUTMX), New Teigha.DatabaseServices.TypedValue(LispDataType.Int16, RETCOD))
    End Function
    ''' <summary>
    ''' Converts between two projected systems picked by ID. Arguments are prefix, source ID, target
    ''' ID, X and Y as text; returns Y, X as numbers and the status flag.
    ''' </summary>
    <LispFunction("FCUTMUTM4")> _
    Public Function FCUTMUTM4(rbfArgs As Teigha.DatabaseServices.ResultBuffer) As Teigha.DatabaseServices.ResultBuffer
        Dim adsArr As System.Array = rbfArgs.AsArray()
        XDRV = CStr(DirectCast(adsArr.GetValue(0), Teigha.DatabaseServices.TypedValue).Value)
        ' Unlike the other functions, the IDs stay local and IDAT is untouched; no FXDATUM call
        ' happens here.
        Dim S_IDAT1 As Integer = CInt(DirectCast(adsArr.GetValue(1), Teigha.DatabaseServices.TypedValue).Value)
        Dim S_IDAT2 As Integer = CInt(DirectCast(adsArr.GetValue(2), Teigha.DatabaseServices.TypedValue).Value)
        Dim VSUTMX As String = CStr(DirectCast(adsArr.GetValue(3), Teigha.DatabaseServices.TypedValue).Value)
        Dim VSUTMY As String = CStr(DirectCast(adsArr.GetValue(4), Teigha.DatabaseServices.TypedValue).Value)
        VSUTMX = VSUTMX.Replace(",", ".")
        VSUTMY = VSUTMY.Replace(",", ".")
        Dim APROJ1, APROJ2 As String
        Dim OUTX, OUTY As String
        OUTX = "0"
        OUTY = "0"
        Try
            ' An ID outside 4 to 17 gives an empty code, so the batch receives fewer meaningful
            ' arguments; success still depends only on reading two fields back.
            APROJ1 = FXEPSG(S_IDAT1)
            APROJ2 = FXEPSG(S_IDAT2)
            ARQTXT = XDRV & "GDAL\\UTMUTM3-IN.TXT"
            Dim fd2 As StreamWriter = New StreamWriter(ARQTXT)
            LINHA = VSUTMX & " " & VSUTMY
            fd2.Write(LINHA)
            fd2.Close()
            RETCOD = 1
            Dim RUNCMD As String = XDRV & "GDAL3-UTMUTM.BAT"
            ' Source and target codes follow the batch path as separate arguments, e.g. "... 3763
            ' 27493".
            Dim proInfo As System.Diagnostics.ProcessStartInfo = New System.Diagnostics.ProcessStartInfo("cmd.exe", "/c """ & RUNCMD & """ " & APROJ1 & " " & APROJ2)
            proInfo.WorkingDirectory = XDRV
            proInfo.CreateNoWindow = True
            proInfo.WindowStyle = System.Diagnostics.ProcessWindowStyle.Hidden
            proInfo.UseShellExecute = False
            Dim XPROC As System.Diagnostics.Process = System.Diagnostics.Process.Start(proInfo)
            XPROC.WaitForExit()
            XPROC.Dispose()
            ARQTXT = XDRV & "GDAL\\UTMUTM3-OUT.TXT"
            Dim fd1 As StreamReader = New StreamReader(ARQTXT)
            LINHA = fd1.ReadLine()
            fd1.Close()
            ' Local OUTX and OUTY receive the split fields; the defaults set before Try also cover
            ' the path where Try fails.
            Dim words() = LINHA.Split(" ")
            OUTX = words(0)
            OUTY = words(1)
        Catch
            RETCOD = 0
            OUTX = "0"
            OUTY = "0"
        End Try
        ' Parsing happens after the Try block with invariant culture, so the tool's output must
        ' use a point decimal; the failure value "0" parses to 0.0.
        Return New Teigha.DatabaseServices.ResultBuffer(New Teigha.DatabaseServices.TypedValue(LispDataType.Double, Double.Parse(OUTY, CultureInfo.InvariantCulture)), New Teigha.DatabaseServices.TypedValue(LispDataType.Double, Double.Parse(OUTX, CultureInfo.InvariantCulture)), New Teigha.DatabaseServices.TypedValue(LispDataType.Int16, RETCOD))
    End Function
    ''' <summary>
    ''' Pure in-process conversion with no files or processes: ID, easting, northing, integer MC,
    ''' and NS and EW as text.
    ''' </summary>
    <LispFunction("FCUTMGEO2")> _
    Public Function FCUTMGEO2(rbfArgs As Teigha.DatabaseServices.ResultBuffer) As Teigha.DatabaseServices.ResultBuffer
        Dim adsArr As System.Array = rbfArgs.AsArray()
        IDAT = CInt(DirectCast(adsArr.GetValue(0), Teigha.DatabaseServices.TypedValue).Value)
        UTME = CDbl(DirectCast(adsArr.GetValue(1), Teigha.DatabaseServices.TypedValue).Value)
        UTMN = CDbl(DirectCast(adsArr.GetValue(2), Teigha.DatabaseServices.TypedValue).Value)
        MC = CInt(DirectCast(adsArr.GetValue(3), Teigha.DatabaseServices.TypedValue).Value)
        NS = CStr(DirectCast(adsArr.GetValue(4), Teigha.DatabaseServices.TypedValue).Value)
        EW = CStr(DirectCast(adsArr.GetValue(5), Teigha.DatabaseServices.TypedValue).Value)
        ' CONV_UTMGEO2 runs first; CALCULA_CONVERGENCIA_FATORDEESCALA then receives VVLATDEC and
        ' VVLONDEC as they stand after that call, so the order of the two calls matters.
        CONV_UTMGEO2(IDAT, UTME, UTMN, MC, NS, EW)
        CALCULA_CONVERGENCIA_FATORDEESCALA(VVLATDEC, VVLONDEC, NS, EW)
        ' The four doubles are read from shared fields after both calls: latitude, longitude, then
        ' VVCM and VVFE. No status flag is returned, and exceptions are not caught here.
        Return New Teigha.DatabaseServices.ResultBuffer(New Teigha.DatabaseServices.TypedValue(LispDataType.Double, VVLATDEC), New Teigha.DatabaseServices.TypedValue(LispDataType.Double, VVLONDEC), New Teigha.DatabaseServices.TypedValue(LispDataType.Double, VVCM), New Teigha.DatabaseServices.TypedValue(LispDataType.Double, VVFE))

    End Function

End Class
