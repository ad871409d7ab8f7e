' Holds shared program state (registry key paths and handles, file and template names, flags) and
' helpers that format numbers in Brazilian Portuguese style.
Imports Microsoft.Win32

Module ModMEMORIAL
    Public I As Short
    Public MICREG As String = "Software\\Valnero"
    Public MLUREG As String = "Software\\Valnero\\\\MEMORIALLOTEURB"
    Public K_MICREG As RegistryKey
    Public K_MLUREG As RegistryKey
    Public FLAGOK As Boolean
    Public VSXIDE As String
    Public VSXIDEV As String
    Public VSXDRV As String
    Public VSXDRVT As String
    Public VSXIDELIC As String
    Public VIXTIPO As Short
    Public VSXARQD As String
    Public VSXMEARQ As String
    Public NOMEARQ As String
    Public XDRV As String
    Public XMODDOC As String
    Public XMODXLS As String
    Public XMODRTF As String
    Public XMODCSV As String
    Public XARQMOD As String
    Public LINHA As String
    Public XRETCOD As Integer


    ''' <summary>
    ''' "N" with DD decimals in pt-BR uses a period for thousands and a comma for decimals, so
    ''' 1234.5 with DD = 2 gives "1.234,50".
    ''' </summary>
    Public Function CONVNUMMIL(ByVal VV As Double, ByVal DD As Integer) As String
        CONVNUMMIL = VV.ToString("N" & DD, System.Globalization.CultureInfo.CreateSpecificCulture("pt-BR"))
    End Function

    ''' <summary>
    ''' Val reads the text with a period as the decimal separator and returns 0 for non-numeric text
    ''' before the pt-BR formatting.
    ''' </summary>
    Public Function CONVSTRMIL(ByVal VV As String, ByVal DD As Integer) As String
        CONVSTRMIL = Val(VV).ToString("N" & DD, System.Globalization.CultureInfo.CreateSpecificCulture("pt-BR"))
    End Function


    Public Function INFORMAFW() As String
        Dim VTESTE As String
        VTESTE = " * " & "(FW80)"
        INFORMAFW = VTESTE
        Return INFORMAFW
    End Function

End Module
