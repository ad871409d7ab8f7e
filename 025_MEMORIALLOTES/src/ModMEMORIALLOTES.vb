Imports Microsoft.Win32
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry

''' <summary>
''' Module members are shared, so every command in the add-in reads and writes this single copy of
''' the settings and state.
''' </summary>
Module ModMEMORIALLOTES

    ''' <summary>
    ''' Visual Basic strings have no escape sequences, so each backslash in these registry paths is
    ''' stored exactly as written.
    ''' </summary>
    Public MICREG As String = "Software\\Valnero"
    Public MLOREG As String = "Software\\Valnero\\\\MEMORIALLOTES"
    Public K_MICREG As Microsoft.Win32.RegistryKey
    Public K_MLOREG As Microsoft.Win32.RegistryKey
    Public VSXIDE As String                    ' IDENTIFICADOR INTERNO) Identificador Sequencial
    Public VSXIDEV As String                  ' IDENTIFICADOR INTERNO) Identificador Sequencial variavel
    Public VSXDRV As String                      ' Drive
    Public VSXDRVT As String                   ' Drive de Trabalho
    Public VSXMLARQ As String                  ' Nome do Arquivo
    Public VSXMLARQT As String               ' Arquivo de Trabalho 
    Public VIXMLARQT As Short               ' Flag de Criação
    Public XDRV As String                         ' Drive do Modelo
    Public XMODDOC As String                   ' Modelo do Arquivo DOC
    Public XMODXLS As String                    ' Modelo da Planilha XLS
    Public XMODRTF As String                    ' Modelo do Arquivo RTF
    Public XMODCSV As String                    ' Modelo da Estrutura CSV
    Public XARQMOD As String                   ' Arquivo Modelo 
    Public NOMEARQ As String                   ' Acerto FORUM FW
    'variaveis para substituicao do <I18N>"N_" </I18N>                            '
    Public VSXOBSERVA As String                ' Observações
    Public VSXNOMERESP As String                  ' Nome do Responsável
    Public VSXTITULO As String                    ' Titulo
    Public VSXCREA As String                      ' CREA
    Public VSXART As String                        ' NR da ART  
    Public VIXTIPO As Short                    ' Tipo do Memorial
    Public VIXNR As Short                        ' NR do Memorial
    ''' <summary>
    ''' These counters are shared by every caller; a routine that calls another one using the same
    ''' counter inside its loop will find it changed.
    ''' </summary>
    Public II As Short                        ' Contador Temporario
    Public JJ As Short                        ' Contador Temporario
    Public KK As Short                        ' Contador Temporario
    Public XRETCOD As Integer                      ' Retorno Codigo (0=OK OU 1=N_Ok)
    Public LINHA As String                        ' Linha de Leitura
    ''' <summary>
    ''' Returns the same fixed version tag on every call; it starts with a space.
    ''' </summary>
    Public Function INFORMAFW() As String
        INFORMAFW = " * (FW48)"
    End Function

End Module
