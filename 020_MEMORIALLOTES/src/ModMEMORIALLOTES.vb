Option Strict Off
Option Explicit On

Imports Microsoft.Win32

''' <summary>
''' Members of a Module are shared by the whole add-on, so each value set here stays in force for
''' every later form or export until it is changed.
''' </summary>
Module ModMEMORIALLOTES

    ''' <summary>
    ''' Returns a fixed text that starts with a space, so it can be added straight after other text.
    ''' </summary>
    Function INFORMAFW() As String
        Dim sXTextoFW As String
        sXTextoFW = " * (FW80)"
        INFORMAFW = sXTextoFW
    End Function

    Public MICREG As String = "Software\\Valnero"
    Public MLOREG As String = "Software\\Valnero\\\\MEMORIALLOTES"
    'DIMENSOES DO ARQUIVO
    Public VIXMLARQT As Short


    ''' <summary>
    ''' These keys start as Nothing and must be opened before any value is read or written.
    ''' </summary>
    Public K_MICREG As RegistryKey
    Public K_MLOREG As RegistryKey

    'Variavel para armazenar linha  do arquivo de REGISTRO
    Public LINHA As String
    'variavel de retorno do arquivo a ser modificado XRETCOD
    '=0 arq nao localizado
    '=1 arq localizado para gravacao
    '3  = tamanho em branco
    ' mensagem de tamanho ultrapassando a grade
    '5 = proj. com menos areas que a representação
    '10= proj. com area maior que a ultima grade
    Public XRETCOD As Integer

    Public XDRV As String
    Public XMODDOC As String

    Public XMODXLS As String
    Public XMODRTF As String
    Public XMODCSV As String

    Public XARQMOD As String

    ' NEW VARIAVEIS
    Public VSXIDE As String
    Public VSXIDEV As String
    Public VSXDRV As String
    Public VSXDRVT As String
    Public VSXMLARQ As String
    Public VSXMLARQT As String
    Public NOMEARQ As String
    Public II As Short
    Public JJ As Short
    Public KK As Short
    Public VIXTIPO As Short
    Public VIXNR As Short
    Public VSXOBSERVA As String
    Public VSXVERTICE As String
    Public VSXHORARIO As String
    Public VSXNOMERESP As String
    Public VSXTITULO As String
    Public VSXCREA As String
    Public VSXART As String
End Module
