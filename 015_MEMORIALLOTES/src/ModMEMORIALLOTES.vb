''' <summary>
''' Declares project-wide state that any code in the program can read or change: two registry key
''' handles, the registry path strings, file path and template strings, Int16 counters, and one
''' function returning a fixed text.
''' </summary>
Module ModMEMORIALLOTES

    Public K_MICREG As Microsoft.Win32.RegistryKey
    Public K_MLOREG As Microsoft.Win32.RegistryKey

    Public MICREG As String = ("Software\\Valnero")
    ''' <summary>
    ''' Chr(92) is a backslash, and Visual Basic keeps each backslash in a literal as written, so
    ''' this path holds four backslashes before MEMORIALLOTES.
    ''' </summary>
    Public MLOREG As String = ("Software\\Valnero\\" & Chr(92) & Chr(92) & "MEMORIALLOTES")

    Public VSXIDE As String
    Public VSXIDEV As String

    Public VSXDRV As String
    Public VSXDRVT As String
    Public VSXMLARQ As String
    Public VSXMLARQT As String
    Public VIXMLARQT As Int16
    Public NOMEARQ As String

    ''' <summary>
    ''' Int16 holds values only up to 32767.
    ''' </summary>
    Public II As Int16
    Public JJ As Int16
    Public KK As Int16

    Public VIXTIPO As Int16
    Public VIXNR As Int16

    Public VSXOBSERVA As String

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
    Public XRETCOD As Int32

    ''' <summary>
    ''' Each call returns the same three-character string, a leading space followed by XX.
    ''' </summary>
    Public Function INFORMAFW() As String
        Dim RES As String = (" XX")
        Return RES
    End Function

End Module
