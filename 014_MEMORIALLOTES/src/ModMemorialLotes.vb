''' <summary>
''' Shares state across the program as public module fields: registry path strings and key handles,
''' drive and file name strings, Int16 counters, and one function returning a fixed string.
''' </summary>
Module ModMEMORIALLOTES
    Public VSXIDE As String
    ''' <summary>
    ''' Visual Basic does not treat backslash as an escape, so each doubled backslash stays in the
    ''' string as two characters.
    ''' </summary>
    Public MICREG As String = "Software\\Valnero"
    Public MLOREG As String = "Software\\Valnero\\\\MEMORIALLOTES"
    Public K_MICREG As Microsoft.Win32.RegistryKey
    Public K_MLOREG As Microsoft.Win32.RegistryKey
    Public VSXIDEV As String
    Public VSXDRV As String
    Public VSXDRVT As String
    Public VSXMLARQ As String
    Public VSXMLARQT As String
    Public VIXMLARQT As Int16
    Public NOMEARQ As String
    Public II As Int16
    Public JJ As Int16
    Public KK As Int16
    Public VIXTIPO As Int16
    Public VIXNR As Int16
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
    ''' Returns the constant " XX", leading space included, on every call.
    ''' </summary>
    Function INFORMAFW() As String
        Dim XRESP As String = " XX"
        Return XRESP
    End Function
End Module
