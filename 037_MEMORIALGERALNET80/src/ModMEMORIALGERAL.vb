' Holds state shared by the whole program as public module fields: two registry key paths and
' their RegistryKey handles, counters and flags, many numbered string slots, and file path
' strings. It also has small helpers that format numbers with pt-BR thousands grouping. CONVNUMMIL
' formats a Double with the "N" format and DD decimals, so 1234.5 with DD = 2 gives "1.234,50".
' CONVSTRMIL first parses its text with Val, which reads digits up to the first character it
' cannot use and treats a period as the decimal point. So "1234.5" gives "1.234,50", "1,5" gives
' "1,00" and "abc" gives "0,00". INFORMAFW returns the fixed suffix " * (FW80)".
Imports System.Globalization
Imports Microsoft.Win32
Imports Microsoft.VisualBasic.FileIO
Imports System.Drawing.Printing

Module ModMEMORIALGERAL

    ''' <summary>
    ''' Both paths are relative and name no hive; MGEREG is MICREG with one more subkey level added.
    ''' </summary>
    Public MICREG As String = "Software\Valnero"
    Public MGEREG As String = "Software\Valnero\MEMORIALGERAL"
    ''' <summary>
    ''' These handles stay Nothing until a caller opens the keys, so any code that reads them must
    ''' open them first.
    ''' </summary>
    Public K_MICREG As Microsoft.Win32.RegistryKey
    Public K_MGEREG As Microsoft.Win32.RegistryKey
    Public FLAGOK As Boolean
    Public I As Short

    Public VSXIDE As String
    Public VSXIDEV As String
    Public VSXDRV As String
    Public VSXDRVT As String
    Public VSXIDELIC As String
    ''' <summary>
    ''' The form's buttons set this to 111 or 222 just before they call SUB_MEMORIAL_GR_VAR.
    ''' </summary>
    Public VIXTIPO As Short
    Public VSXUSERR3 As String
    Public VSXMEARQ As String
    Public VSXMEARQT As String
    Public VIXMEARQT As Short

    Public NOMEARQ As String
    ''' <summary>
    ''' There are ninety numbered slots, X01 to X90, plus X23A and X23B after X23, so 92 strings in
    ''' all. Each one is Nothing until it is assigned.
    ''' </summary>
    Public X01 As String
    Public X02 As String
    Public X03 As String
    Public X04 As String
    Public X05 As String
    Public X06 As String
    Public X07 As String
    Public X08 As String
    Public X09 As String
    Public X10 As String
    Public X11 As String
    Public X12 As String
    Public X13 As String
    Public X14 As String
    Public X15 As String
    Public X16 As String
    Public X17 As String
    Public X18 As String
    Public X19 As String
    Public X20 As String
    Public X21 As String
    Public X22 As String
    Public X23 As String
    Public X23A As String
    Public X23B As String
    Public X24 As String
    Public X25 As String
    Public X26 As String
    Public X27 As String
    Public X28 As String
    Public X29 As String
    Public X30 As String
    Public X31 As String
    Public X32 As String
    Public X33 As String
    Public X34 As String
    Public X35 As String
    Public X36 As String
    Public X37 As String
    Public X38 As String
    Public X39 As String
    Public X40 As String
    Public X41 As String
    Public X42 As String
    Public X43 As String
    Public X44 As String
    Public X45 As String
    Public X46 As String
    Public X47 As String
    Public X48 As String
    Public X49 As String
    Public X50 As String
    Public X51 As String
    Public X52 As String
    Public X53 As String
    Public X54 As String
    Public X55 As String
    Public X56 As String
    Public X57 As String
    Public X58 As String
    Public X59 As String
    Public X60 As String
    Public X61 As String
    Public X62 As String
    Public X63 As String
    Public X64 As String
    Public X65 As String
    Public X66 As String
    Public X67 As String
    Public X68 As String
    Public X69 As String
    Public X70 As String
    Public X71 As String
    Public X72 As String
    Public X73 As String
    Public X74 As String
    Public X75 As String
    Public X76 As String
    Public X77 As String
    Public X78 As String
    Public X79 As String
    Public X80 As String
    Public X81 As String
    Public X82 As String
    Public X83 As String
    Public X84 As String
    Public X85 As String
    Public X86 As String
    Public X87 As String
    Public X88 As String
    Public X89 As String
    Public X90 As String

    Public XDRV As String
    Public XMODDOC As String
    Public XMODXLS As String
    Public XMODRTF As String
    Public XMODCSV As String
    Public XARQMOD As String
    Public LINHA As String
    ''' <summary>
    ''' This starts at 0 and keeps whatever value was last written to it until something writes it
    ''' again.
    ''' </summary>
    Public XRETCOD As Integer

    '*****************************************************************
    Function CONVNUMMIL(ByVal VV As Double, ByVal DD As Integer) As String
        '*****************************************************************
        CONVNUMMIL = VV.ToString("N" & DD, System.Globalization.CultureInfo.CreateSpecificCulture("pt-BR"))
    End Function

    '*****************************************************************
    Function CONVSTRMIL(ByVal VV As String, ByVal DD As Integer) As String
        '*****************************************************************
        CONVSTRMIL = Val(VV).ToString("N" & DD, System.Globalization.CultureInfo.CreateSpecificCulture("pt-BR"))
    End Function

    '*****************************************************************
    Function INFORMAFW() As String
        '*****************************************************************
        INFORMAFW = " * (FW80)"
    End Function
End Module
