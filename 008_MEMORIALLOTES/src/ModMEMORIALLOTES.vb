''' <summary>
''' Holds program-wide shared state as public module fields (registry paths and key handles, path
''' and file-name strings, short counters, text values, a result code) plus a function returning a
''' fixed tag string.
''' </summary>
Module ModMEMORIALLOTES
    ''' <summary>
    ''' Visual Basic strings have no backslash escapes, so each "\\" here is two literal backslash
    ''' characters.
    ''' </summary>
    Public MICREG As String = "Software\\Valnero"
    Public MLOREG As String = "Software\\Valnero\\\\MEMORIALLOTES"
    ''' <summary>
    ''' Both key handles start as Nothing; nothing in this module opens them.
    ''' </summary>
    Public K_MICREG As Microsoft.Win32.RegistryKey
    Public K_MLOREG As Microsoft.Win32.RegistryKey
    Public VSXIDE, VSXIDEV As String
    Public VSXDRV, VSXDRVT As String
    Public VSXMLARQ As String
    Public VSXMLARQT As String
    Public VIXMLARQT As Short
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
    Public XDRV As String
    Public XMODDOC As String
    Public XMODXLS As String
    Public XMODRTF As String
    Public XMODCSV As String
    Public XARQMOD As String
    Public LINHA As String
    Public XRETCOD As Integer


    ''' <summary>
    ''' The returned text always begins with a space, so it can be appended directly after other
    ''' text.
    ''' </summary>
    Public Function INFORMAFW() As String
        INFORMAFW = " * (FW40)"
    End Function

End Module
