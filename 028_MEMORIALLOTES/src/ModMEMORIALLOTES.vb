' Module-wide state shared by the rest of the program: two registry subkey paths with slots for
' their opened keys, plus public String, Short and Integer fields that other code reads and
' writes. Its one function returns a fixed label.
Imports Microsoft.Win32
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports acApp = Autodesk.AutoCAD.ApplicationServices.Application
Module ModMEMORIALLOTES
    Public MICREG As String = "Software\\Valnero"
    Public K_MICREG As RegistryKey
    Public MLOREG As String = "Software\\Valnero\\\\MEMORIALLOTES"
    ''' <summary>
    ''' Stays Nothing until some caller opens the subkey named by MLOREG and assigns it here.
    ''' </summary>
    Public K_MLOREG As RegistryKey
    Public VSXIDE As String
    Public VSXIDEV As String
    Function INFORMAFW() As String
        ' Returns the same constant text on every call and reads no state.
        INFORMAFW = " * (FW80)"
    End Function
    Public VSXDRV As String
    Public VSXDRVT As String
    Public VSXMLARQ As String
    Public VSXMLARQT As String
    Public VIXMLARQT As Short
    Public NOMEARQ As String
    Public II As Short, JJ As Short, KK As Short
    Public VIXTIPO As Short
    Public VIXNR As Short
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
    Public XRETCOD As Integer

End Module
