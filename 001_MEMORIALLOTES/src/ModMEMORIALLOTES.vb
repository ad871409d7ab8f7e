' Holds program-wide state in one module: registry path strings with their keys, and public String
' and Short variables that any code can read or overwrite.
Imports Microsoft.VisualBasic.ControlChars
Imports Microsoft.Win32

Module ModMEMORIALLOTES
    Public MICREG As String = "Software\\Valnero"
    Public MLOREG As String = "Software\\Valnero\\" + "\\MEMORIALLOTES"
    ''' <summary>
    ''' Both keys start as Nothing and must be opened before use.
    ''' </summary>
    Public K_MICREG As RegistryKey
    Public K_MLOREG As RegistryKey
    ''' <summary>
    ''' The final As String gives all six names the String type.
    ''' </summary>
    Public VSXIDE, VSXIDEV, VSXDRV, VSXDRVT, VSXMLARQ, VSXMLARQT As String
    Public VIXMLARQT As Short
    Public NOMEARQ As String
    Public II, JJ, KK As Short
    Public VIXTIPO, VIXNR As Short
    Public VSXOBSERVA As String
    Public VSXVERTICE As String
    Public VSXHORARIO As String
    Public VSXNOMERESP As String
    Public VSXTITULO, VSXCREA, VSXART As String
    Public XDRV As String
    Public XMODDOC As String
    Public XMODXLS As String
    Public XMODRTF As String
    Public XMODCSV As String
    Public XARQMOD As String
    Public LINHA As String
    Public XRETCOD As Integer
    ''' <summary>
    ''' Returns a fixed text that begins with a space, so it can be appended straight onto other
    ''' text.
    ''' </summary>
    Public Function INFORMAFW() As String
        INFORMAFW = " * (FW48)"
    End Function
End Module
