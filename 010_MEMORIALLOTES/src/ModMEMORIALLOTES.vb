Imports Microsoft.Win32

''' <summary>
''' Module members are shared, so each field here is a single global copy that every command in the
''' add-in reads and overwrites.
''' </summary>
Module ModMEMORIALLOTES

    'ValneRo
    Public MICREG As String = "Software\\Valnero"

    'ValneRo - MEMORIALLOTES
    Public MLOREG As String = "Software\\Valnero\\\\MEMORIALLOTES"

    'ValneRo
    Public K_MICREG As RegistryKey

    'ValneRo - MEMORIALLOTES
    Public K_MLOREG As RegistryKey

    'Verifica se EXEs e DLLs suportam os Arquivos do MEMORIALLOTES
    Public VSXIDE, VSXIDEV, VSXDRV, VSXDRVT, VSXMLARQ, VSXMLARQT As String
    Public VIXMLARQT As Short

    'MEMORIALLOTES
    Public NOMEARQ As String
    Public II, JJ, KK, VIXTIPO, VIXNR As Short
    Public VSXOBSERVA As String
    Public VSXNOMERESP As String
    Public VSXTITULO, VSXCREA, VSXART As String

    'MEMORIALLOTES (APND)
    Public XDRV, XMODDOC, XMODXLS, XMODRTF, XMODCSV, XARQMOD As String

    'MEMORIALLOTES (ASC)
    Public LINHA As String
    Public XRETCOD As Integer

    'Retorna Mensagens para Usuário
    Public Function INFORMAFW() As String
        ' The leading space lets this label be appended straight after message text.
        INFORMAFW = " * (FW40)"
        Return INFORMAFW
    End Function

End Module
