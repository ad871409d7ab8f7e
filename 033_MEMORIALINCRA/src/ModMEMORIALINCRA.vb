' Keeps application-wide state as public module fields that forms and routines read and write
' directly, because a VB module holds one shared copy of each member. It also holds registry path
' strings, a block of general-purpose string slots, and helpers that format numbers with Brazilian
' Portuguese separators. Values stay set until reassigned, which is how dialogs such as
' FormRIDIGITAL hand results back to their callers.
Imports System
Imports System.IO.File
Imports System.Globalization
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.ApplicationServices
Imports Microsoft.Win32

Module ModMEMORIALINCRA
    '******************************************************************************
    'ROTINAS AVANÇADAS INCRA
    '           OBJETIVA FIAZER USO DO INCRA ON LINE 
    '           PARA CADASTRAR UM CODIGO DE IMOVEL
    '           COMPOSTO NO CNEC DE PONTOS  EXTRAIDOS
    '           DA CELULA, PARA ASSIM PREENCHER 
    '           TODOS OS DADOS A PARTIR DO CONTRATO
    '           TRABALHANDO COM O ARQUIVO DE RI
    '   OBJ = PREENCHER DADOS INCRA 
    '         UTILIZANDO ESSES DADOS PARA PREENCHER 
    '         O INCRA ONLINE

    '*******************************************************************************
    Public XCPJ As String
    ''' <summary>
    ''' Both keys are Nothing until opened from a registry hive with the subkey paths below, and
    ''' using them before that throws NullReferenceException.
    ''' </summary>
    Public K_MEMREG As RegistryKey
    Public K_MICREG As RegistryKey
    Public MICREG As String = "Software\Valnero"
    ''' <summary>
    ''' Nested under the MICREG path, so opening it with CreateSubKey also creates the parent key if
    ''' it is missing.
    ''' </summary>
    Public MEMREG As String = "Software\Valnero\MEMORIALINCRA"
    ''' <summary>
    ''' Set by FormRIDIGITAL to the trimmed text of the chosen box, or to an empty string when the
    ''' user exits.
    ''' </summary>
    Public XCODRID As String
    Public FLAGOK As Boolean
    Public FLAGMSG As Boolean
    Public FLAGBDEXP As Boolean
    Public FORMBDABA As Integer
    '****************************************************************************
    ' DADOS CADASTRO DE CLIENTE 
    '***************************************************************************
    Public XIDEV As String
    Public XNSERIE As String
    Public XNCG As String
    Public XITIPO As Integer
    Public XCODIGO As String
    Public XCODIGOI As String
    ''' <summary>
    ''' FormRIDIGITAL sets it to 1 or 2 for the box submitted and 3 for exit; closing the form any
    ''' other way leaves this and XCODRID as they were.
    ''' </summary>
    Public XRETCOD As Integer

    Public XARQ As String
    Public XARQ1 As String
    Public XARQ2 As String
    Public XDRV As String
    Public XDRVT As String
    Public XCADV As String
    ''' <summary>
    ''' A single counter shared by the whole application, so two routines using it at once overwrite
    ''' each other's value.
    ''' </summary>
    Public I As Integer


    '******************************************************************************
    'VARIAVEIS PADRAO
    '******************************************************************************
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
    Public XMODDOC As String
    Public XMODXLS As String
    Public XARQMOD As String
    Public LINHA As String
    '***************************************************************************
    'FUNCAO DE CONVERSAO DE MILHAR 
    '***************************************************************************
    Function CONVNUMMIL(VV As Double, DD As Integer) As String
        ' Builds a format such as "N2" from DD; pt-BR groups with dots and uses a comma for
        ' decimals, so VV = 1234567.891 and DD = 2 give "1.234.567,89".
        Return VV.ToString("N" & DD, CultureInfo.CreateSpecificCulture("pt-BR"))

    End Function
    Function CONVSTRMIL(VV As String, DD As Integer) As String
        ' Val reads only the leading number using a dot as the decimal mark and returns 0 for an
        ' empty string. So "1234.5" with DD = 2 gives "1.234,50", "" gives "0,00", and "1.234,50"
        ' stops at the comma, giving 1.234 and then "1,23".
        Return Val(VV).ToString("N" & DD, CultureInfo.CreateSpecificCulture("pt-BR"))

    End Function
    '**************************************************************************
    Public Function INFORMAFW() As String
        ' Returns a fixed tag that begins with a space so it can be appended straight after other
        ' text.
        Dim TXTFW As String = " * (FW30)"
        INFORMAFW = TXTFW
    End Function
End Module
