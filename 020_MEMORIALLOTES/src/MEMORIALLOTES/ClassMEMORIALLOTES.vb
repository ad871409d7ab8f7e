Imports ZwSoft.ZwCAD.Runtime
Imports ZwSoft.ZwCAD.ApplicationServices
Imports ZwSoft.ZwCAD.DatabaseServices
Imports ZwSoft.ZwCAD.EditorInput
Imports ZwSoft.ZwCAD.Geometry
Imports ZwSoft.ZwCAD.GraphicsInterface

Namespace MEMORIALLOTES
Public Class ClassMEMORIALLOTES

    Implements IExtensionApplication

    Private Sub IExtensionApplication_Initialize() Implements IExtensionApplication.Initialize


    End Sub

    Private Sub IExtensionApplication_Terminate() Implements IExtensionApplication.Terminate


    End Sub

    <CommandMethod("5MEMORIALLOTES")>
    Public Sub NewCmd1()
        Dim FORM As New FormMEMORIALLOTES
        ' The command stays blocked until the form is closed.
        Call ZwSoft.ZwCAD.ApplicationServices.Application.ShowModalDialog(FORM)
    End Sub


    ''' <summary>
    ''' FUNÇÃO CHAMADA PELO LISP (FCMLTMODELOUSU)
    ''' MONTA LINHA DE COMANDO E CHAMA PROGRAMA VB.EXE
    ''' INTERMEDIÁRIO PARA ABERTURA DO MODELO NO WORD
    ''' </summary>
    <LispFunction("FCMLTMODELOUSU")>
    Public Function FCMLTMODELOUSU(rbfArgs As ResultBuffer) As ResultBuffer

        ' ARGS: FCMLTMODELOUSU DRV-USU  MODELO-USU

        ' ACEITADO O TIPO DE DOC "LOTES"

        ' RECHEGA PARAMETROS: FCMLTMODELOUSU
        Dim lstArgs As Array = rbfArgs.AsArray()
        XDRV = CStr(CType(lstArgs.GetValue(0), TypedValue).Value)        ' LETRA DO DRIVE LOCAL
        XARQMOD = CStr(CType(lstArgs.GetValue(1), TypedValue).Value)    ' CONTEÚDO DA SETTINGS-NOME-MODELO-USU

        ' PARAMETROS FIXOS
        Dim XTPDOC As String = "DOC"    ' TIPO DE DOCUMENTO PADRÃO

        ' RECEBE PARAMETROS ADICIONAIS
        If lstArgs.Length > 2 Then
            ' The third argument is optional. Without it the document type stays "DOC".
            XTPDOC = CStr(CType(lstArgs.GetValue(2), TypedValue).Value)
        End If


        Try
            ' XDRV is joined with a backslash, so "C:" gives "C:\MEMORIAL-MODELO.exe". The value
            ' must not end with a backslash.
            Dim XPRG As String = XDRV & "\MEMORIAL-MODELO.exe"  ' NOME DO PROGRAMA COM PATH
            Dim ProcessInfo As New System.Diagnostics.ProcessStartInfo
            ProcessInfo.FileName = XPRG
            ' Quotes are stripped from each value before it is wrapped in quotes, so a value can
            ' never close its own quoted argument and split into extra arguments. Example: XARQMOD
            ' "A"B.docx" and XTPDOC "DOC" give "LOTES" "AB.docx" "DOC".
            LINHA = """LOTES"" """ & Replace(XARQMOD, """", "") & """ """ & Replace(XTPDOC, """", "") & """"
            ProcessInfo.Arguments = LINHA
            ProcessInfo.CreateNoWindow = False
            ProcessInfo.WindowStyle = ProcessWindowStyle.Hidden
            ProcessInfo.Verb = "runas"
            Dim XpROCESSO As Process = Process.Start(ProcessInfo)
            ' This blocks the CAD until the helper exits. Success only means the program started
            ' and ended, because its exit code is never read.
            XpROCESSO.WaitForExit()
            XpROCESSO.Dispose()
            XRETCOD = 1             ' SUCESSO
        Catch
            XRETCOD = 0             ' FALHA
        End Try

        ' RETORNA CODIGO DE RETORNO
        Dim outValues As New ResultBuffer(New TypedValue(LispDataType.Int16, XRETCOD))
        Return outValues

    End Function

    ''' <summary>
    ''' FUNÇÃO CHAMADA PELO LISP (FCMLTMODELODOC)
    ''' MONTA LINHA DE COMANDO E CHAMA PROGRAMA
    ''' ABERTURA DO MODELO NO WORD
    ''' </summary>
    <LispFunction("FCMLTMODELODOC")>
    Public Function FCMLTMODELODOC(rbfArgs As ResultBuffer) As ResultBuffer

        ' ARGS: FCMLTMODELODOC DRV-USU ARQ-MOD-LOTES.DOCX ARQ-MOD-PLANILHA.XLS

        ' RECHEGA PARAMETROS: FCMLTMODELODOC
        Dim lstArgs As Array = rbfArgs.AsArray()
        XDRV = CStr(CType(lstArgs.GetValue(0), TypedValue).Value)        ' LETRA DO DRIVE LOCAL
        XMODDOC = CStr(CType(lstArgs.GetValue(1), TypedValue).Value)     ' ARQUIVO DOC MODELO
        XMODXLS = CStr(CType(lstArgs.GetValue(2), TypedValue).Value)     ' ARQUIVO XLS MODELO PLANILHA

        Try
            Dim XPRG As String = XDRV & "\5MEMORIAL-MODELO-DOC.EXE"  ' NOME DO PROGRAMA COM PATH
            Dim ProcessInfo As New System.Diagnostics.ProcessStartInfo
            ProcessInfo.FileName = XPRG
            ' This uses the same quote stripping as FCMLTMODELOUSU. Both file names are always
            ' sent, in the order DOCX then XLS.
            LINHA = """" & Replace(XMODDOC, """", "") & """ """ & Replace(XMODXLS, """", "") & """"
            ProcessInfo.Arguments = LINHA
            ProcessInfo.CreateNoWindow = False
            ProcessInfo.WindowStyle = ProcessWindowStyle.Hidden
            ProcessInfo.Verb = "runas"
            Dim XpROCESSO As Process = Process.Start(ProcessInfo)
            XpROCESSO.WaitForExit()
            XpROCESSO.Dispose()
            XRETCOD = 1             ' SUCESSO
        Catch
            XRETCOD = 0             ' FALHA
        End Try

        ' RETORNA CODIGO DE RETORNO
        Dim outValues As New ResultBuffer(New TypedValue(LispDataType.Int16, XRETCOD))
        Return outValues

    End Function

    ''' <summary>
    ''' FUNÇÃO CHAMADA PELO LISP (FCMLTMODELODOCXRTF)
    ''' MONTA LINHA DE COMANDO E CHAMA PROGRAMA
    ''' </summary>
    <LispFunction("FCMLTMODELODOCXRTF")>
    Public Function FCMLTMODELODOCXRTF(rbfArgs As ResultBuffer) As ResultBuffer

        ' ARGS: FCMLTMODELODOCXRTF DRV-USU ARQ-MOD-LOTES.DOCX ARQ-SAI.RTF

        ' RECHEGA PARAMETROS: FCMLTMODELODOCXRTF
        Dim lstArgs As Array = rbfArgs.AsArray()
        Dim XDRV As String = CStr(CType(lstArgs.GetValue(0), TypedValue).Value)        ' LETRA DO DRIVE LOCAL
        Dim XMODDOCX As String = CStr(CType(lstArgs.GetValue(1), TypedValue).Value)     ' ARQUIVO DOC MODELO
        Dim XSAI As String = CStr(CType(lstArgs.GetValue(2), TypedValue).Value)     ' RTF DESTINO

        Dim XRET As Integer = 0

        Try
            Dim XPRG As String = XDRV & "\5MEMORIAL-MODELO-DOCXRTF.exe"
            Dim ProcessInfo As New System.Diagnostics.ProcessStartInfo
            ProcessInfo.FileName = XPRG
            Dim LINHA As String
            LINHA = """" & Replace(XMODDOCX, """", "") & """ """ & Replace(XSAI, """", "") & """"
            ProcessInfo.Arguments = LINHA
            ProcessInfo.CreateNoWindow = False
            ProcessInfo.WindowStyle = ProcessWindowStyle.Hidden
            ProcessInfo.Verb = "runas"
            Dim XpROCESSO As Process = Process.Start(ProcessInfo)
            XpROCESSO.WaitForExit()
            XpROCESSO.Dispose()
            XRET = 1
            ' The message appears only after the converter has exited, and it holds the Lisp call
            ' until it is dismissed.
            MsgBox("MEMORIAL CRIADO COM SUCESSO!")
        Catch

            XRET = 0
        End Try

        ' The value goes back to Lisp as a 16-bit integer, 1 or 0.
        Dim outValues As New ResultBuffer(New TypedValue(LispDataType.Int16, XRET))
        Return outValues

    End Function

End Class
End Namespace
