' Holds the shared state of the program: a plain property bag for one property record, two helpers
' that format numbers in pt-BR style, the registry paths, and many public module variables that
' forms use to pass values to each other. FormRIDIGITAL, for example, writes XCODRID and XRETCOD,
' and its caller reads them back. Module variables live for the whole process, so a value stays
' until some code overwrites it.
Imports System.Globalization

Imports Newtonsoft.Json.Linq

Imports System.Text.Json
Imports System.Text.Json.Serialization

''' <summary>
''' Data holder with one public property per field of a property record and no logic of its own.
''' </summary>
Public Class Imovel
    Public Property Id As Integer
    Public Property cpj As String
    Public Property imovel As String
    Public Property proprieta As String
    Public Property cpfpj As String
    Public Property matricula As String
    Public Property cartorio As String
    Public Property codincra As String
    Public Property certifica As String
    Public Property municipio As String
    Public Property estado As String
    Public Property comarca As String
    Public Property atrt As String
End Class

Module ModMEMORIALINCRA
    ''' <summary>
    ''' Formats with the "N" pattern, so thousands take dots and decimals a comma; for example, VV =
    ''' 1234.5 with DD = 2 gives "1.234,50".
    ''' </summary>
    Public Function CONVNUMMIL(ByVal VV As Double, ByVal DD As Integer) As String
        Dim cult As CultureInfo = CultureInfo.CreateSpecificCulture("pt-BR")
        CONVNUMMIL = VV.ToString("N" & DD, cult)
    End Function

    ''' <summary>
    ''' VAL reads only a leading number with '.' as the decimal mark and stops at the first other
    ''' character. So "1234.5" becomes "1.234,50" with DD = 2, while "12,5" is read as 12 and gives
    ''' "12,00". Empty text reads as 0.
    ''' </summary>
    Public Function CONVSTRMIL(ByVal VV As String, ByVal DD As Integer) As String
        Dim cult As CultureInfo = CultureInfo.CreateSpecificCulture("pt-BR")
        CONVSTRMIL = VAL(VV).ToString("N" & DD, cult)
    End Function
    Public Function INFORMAFW() As String
        INFORMAFW = ""
        ' Overwrites the empty value set above, so the function always returns this fixed tag.
        INFORMAFW = " * (FW80)"
    End Function
    Public XCPJ As String
    Public K_MEMREG As Microsoft.Win32.RegistryKey
    Public MICREG As String = "Software\Valnero"
    ''' <summary>
    ''' Registry subkey path that sits beneath the MICREG path.
    ''' </summary>
    Public MEMREG As String = "Software\Valnero\MEMORIALINCRA"


    Public K_MICREG As Microsoft.Win32.RegistryKey

    Public XCODRID As String

    Public FLAGOK As Boolean
    Public FLAGMSG As Boolean
    Public FLAGBDEXP As Boolean
    Public FORMBDABA As Integer

    Public XIDEV As String
    Public XNSERIE As String
    Public XNCG As String
    Public XITIPO As Integer
    Public XCODIGO As String
    Public XCODIGOI As String
    ''' <summary>
    ''' FormRIDIGITAL sets this to 1, 2 or 3, depending on the button that closed it.
    ''' </summary>
    Public XRETCOD As Integer
    Public XARQ As String
    Public XARQ1 As String
    Public XARQ2 As String
    Public XDRV As String
    Public XDRVT As String

    Public XCADV As String

    Public I As Integer
    Public X01 As String, X02 As String, X03 As String, X04 As String, X05 As String, X06 As String, X07 As String, X08 As String, X09 As String, X10 As String
    Public X11 As String, X12 As String, X13 As String, X14 As String, X15 As String, X16 As String, X17 As String, X18 As String, X19 As String, X20 As String
    Public X21 As String, X22 As String, X23 As String, X23A As String, X23B As String, X24 As String, X25 As String, X26 As String, X27 As String, X28 As String, X29 As String, X30 As String
    Public X31 As String, X32 As String, X33 As String, X34 As String, X35 As String, X36 As String, X37 As String, X38 As String, X39 As String, X40 As String
    Public X41 As String, X42 As String, X43 As String, X44 As String, X45 As String, X46 As String, X47 As String, X48 As String, X49 As String, X50 As String
    Public X51 As String, X52 As String, X53 As String, X54 As String, X55 As String, X56 As String, X57 As String, X58 As String, X59 As String, X60 As String
    Public X61 As String, X62 As String, X63 As String, X64 As String, X65 As String, X66 As String, X67 As String, X68 As String, X69 As String, X70 As String
    Public X71 As String, X72 As String, X73 As String, X74 As String, X75 As String, X76 As String, X77 As String, X78 As String, X79 As String, X80 As String
    Public X81 As String, X82 As String, X83 As String, X84 As String, X85 As String, X86 As String, X87 As String, X88 As String, X89 As String, X90 As String
    Public XMODDOC As String
    Public XMODXLS As String

    Public XARQMOD As String

    Public LINHA As String


End Module
