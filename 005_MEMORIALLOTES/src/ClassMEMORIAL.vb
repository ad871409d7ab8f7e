' Connects AutoCAD to a form and to three outside programs. One command shows a modal form. Three
' AutoLISP functions each read a folder and one or two file names from their arguments and build a
' quoted command line. Each then starts a program in that folder with the "runas" verb, waits for
' it to finish, and returns 1 to AutoLISP, or 0 when starting or waiting fails. Every call
' overwrites the shared Drive, LINHA and XRETCOD values, so they hold only the latest call's data.
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.ApplicationServices.Application
Imports System.Drawing.Printing

''' <summary>
''' AutoCAD calls Initialize when the assembly loads and Terminate when it unloads; both do nothing
''' here.
''' </summary>
Public Class ClassMEMORIAL
    Implements IExtensionApplication
    Sub Initialize() Implements IExtensionApplication.Initialize
    End Sub

    Sub Terminate() Implements IExtensionApplication.Terminate
    End Sub

    <CommandMethod("5MEMORIALLOTEURB")>
    Public Sub NewCmd1()
        Dim f1 As Form
        f1 = New FormMEMORIAL
        ' AutoCAD stays blocked until the user closes the form.
        ShowModalDialog(f1)
    End Sub

    <LispFunction("FCMLUMODELOUSU")>
    Public Function FCMLUMODELOUSU(rbfArgs As ResultBuffer) As ResultBuffer

        'Diretório de instalação AutoCAD

        Dim nResbuf = rbfArgs.AsArray
        ' The arguments are read before the Try, so a missing or wrong-typed argument raises an
        ' error instead of returning 0.
        Drive = CType(nResbuf.GetValue(0), TypedValue).Value
        ModelFileName = CType(nResbuf.GetValue(1), TypedValue).Value

        Try
            ' The name is joined with a leading backslash, so Drive must not end in one.
            Dim programa As String = Drive + "\MEMORIAL-MODELO.exe"

            Dim processInfo As New ProcessStartInfo
            processInfo.FileName = programa
            ' Each part is quoted so a path with spaces stays one argument. For example, the model
            ' file C:\M 1\a.docx gives "LOTEURB" "C:\M 1\a.docx".
            LINHA = Chr(34) & "LOTEURB" & Chr(34) & " " & Chr(34) & ModelFileName & Chr(34)
            processInfo.Arguments = LINHA
            processInfo.CreateNoWindow = False
            processInfo.WindowStyle = ProcessWindowStyle.Hidden
            ' The runas verb asks Windows to run the program elevated. If the user declines the
            ' prompt, an exception is thrown, caught below, and the function returns 0.
            processInfo.Verb = "runas"
            Dim XpROCESSO As Process = Process.Start(processInfo)
            ' Waiting keeps AutoLISP from going on until the program has exited. Its exit code is
            ' not read, so any run that finishes returns 1.
            XpROCESSO.WaitForExit()
            XpROCESSO.Dispose()
            XRETCOD = 1
        Catch
            XRETCOD = 0
        End Try

        'Retorno da função para o AutoLisp
        Dim LISPReturnBuffer As New ResultBuffer(New TypedValue(LispDataType.Int16, XRETCOD))
        ' A short integer, so Lisp receives 1 or 0.
        Return LISPReturnBuffer
    End Function

    <LispFunction("FCMLUMODELODOC")>
    Public Function FCMLUMODELODOC(rbfArgs As ResultBuffer) As ResultBuffer

        'Diretório de instalação AutoCAD

        Dim nResbuf = rbfArgs.AsArray
        Drive = CType(nResbuf.GetValue(0), TypedValue).Value
        XMODDOC = CType(nResbuf.GetValue(1), TypedValue).Value
        ' Unlike FCMLUMODELOUSU, this function expects three arguments, and the first file name
        ' takes the place of the fixed LOTEURB token.
        SpreadsheetModel = CType(nResbuf.GetValue(2), TypedValue).Value

        Try
            Dim programa As String = Drive + "\5MEMORIAL-MODELO-DOC.EXE"
            Dim processInfo As New ProcessStartInfo
            processInfo.FileName = programa
            LINHA = Chr(34) & XMODDOC & Chr(34) & " " & Chr(34) & SpreadsheetModel & Chr(34)
            processInfo.Arguments = LINHA
            processInfo.CreateNoWindow = False
            processInfo.WindowStyle = ProcessWindowStyle.Hidden
            processInfo.Verb = "runas"
            Dim XpROCESSO As Process = Process.Start(processInfo)
            XpROCESSO.WaitForExit()
            XpROCESSO.Dispose()
            XRETCOD = 1
        Catch
            XRETCOD = 0
        End Try

        'Retorno da função para o AutoLisp
        Dim LISPReturnBuffer As New ResultBuffer(New TypedValue(LispDataType.Int16, XRETCOD))
        Return LISPReturnBuffer
    End Function

    <LispFunction("FCMLUMODELODOCXRTF")>
    Public Function FCMLUMODELODOCXRTF(rbfArgs As ResultBuffer) As ResultBuffer

        'Diretório de instalação AutoCAD

        Dim nResbuf = rbfArgs.AsArray
        Drive = CType(nResbuf.GetValue(0), TypedValue).Value
        XMODDOC = CType(nResbuf.GetValue(1), TypedValue).Value
        SpreadsheetModel = CType(nResbuf.GetValue(2), TypedValue).Value

        Try
            ' Same flow as FCMLUMODELODOC; only the program started is different.
            Dim programa As String = Drive + "\5MEMORIAL-MODELO-DOCXRTF.exe"
            Dim processInfo As New ProcessStartInfo
            processInfo.FileName = programa
            LINHA = Chr(34) & XMODDOC & Chr(34) & " " & Chr(34) & SpreadsheetModel & Chr(34)
            processInfo.Arguments = LINHA
            processInfo.CreateNoWindow = False
            processInfo.WindowStyle = ProcessWindowStyle.Hidden
            processInfo.Verb = "runas"
            Dim XpROCESSO As Process = Process.Start(processInfo)
            XpROCESSO.WaitForExit()
            XpROCESSO.Dispose()
            XRETCOD = 1
        Catch
            XRETCOD = 0
        End Try

        'Retorno da função para o AutoLisp
        Dim LISPReturnBuffer As New ResultBuffer(New TypedValue(LispDataType.Int16, XRETCOD))
        Return LISPReturnBuffer
    End Function

End Class
