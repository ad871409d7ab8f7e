''' <summary>
''' Holds program-wide shared state: two registry path strings, registry key handles and public
''' fields, plus a function returning a fixed text tag.
''' </summary>
Module ModuleCONVUTMGEO
    Public MICREG As String = "Software\Valnero"
    Public CONREG As String = "Software\Valnero\CONVUTMGEO"
    Public Function INFORMAFW() As String
        Dim linfo As String
        linfo = " * (FW80)"

        Return linfo
    End Function
    ''' <summary>
    ''' Nothing in this module opens these keys, so they stay Nothing until assigned.
    ''' </summary>
    Public K_MICREG As Microsoft.Win32.RegistryKey
    Public K_CONREG As Microsoft.Win32.RegistryKey
    Public XTIPO As Integer
    Public XPT As String
    Public XUTMX As String
    Public XUTMY As String
    Public ICONV As Short
End Module
