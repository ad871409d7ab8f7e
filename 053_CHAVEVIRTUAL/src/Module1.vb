' Holds shared module-level string fields and a registry key reference, plus a helper that reduces
' a string to its ASCII digits.
Imports Microsoft.Win32
Module Module1
    Public RETCOD As Integer

    Public XIVE, XIDE, XIDEV, XVXX, XNSERIE, XNSERIE0, XTIPO, XVERSAO, XEMAIL, XCGC, XCLIENTE, XUF, XUNAME, XCNAME, XSERIAL, XCHAVE As String


    Public VVXX, VNSERIE, VNSERIE0, VTIPO, VVERSAO, VEMAIL, VCGC, VCLIENTE, VUF, VUNAME, VCNAME, VSERIAL, VCHAVE As String

    Public LINHA, JSURL, JSON As String

    Public ARQINS, ARQXXX, ARQLOG, ARQTXT, ARQDAT, ARQDTH, ARQFTP, ARQIPG, ARQ000 As String

    Public XNTIPO, VNTIPO, TXTMSG, SKEY As String
    Public RKEY As RegistryKey

    ''' <summary>
    ''' Walks the input one character at a time and keeps only characters with codes 48 to 57, in
    ''' their original order; for example "12.345-6/7" gives "1234567".
    ''' </summary>
    Public Function SomenteNumeros(ByVal Numero As String) As String
        Dim Caracteres As Integer
        Dim Retorno As String
        Dim Contador As Integer

        If Numero = "" Then
            SomenteNumeros = ""
            Exit Function
        End If

        Caracteres = Len(Numero)
        Retorno = ""

        For Contador = 1 To Caracteres
            ' Letters, punctuation, spaces and any non-ASCII digit characters fail this range test
            ' and are dropped.
            If Asc(Mid(Numero, Contador, 1)) >= 48 And Asc(Mid(Numero, Contador, 1)) <= 57 Then
                Retorno = Retorno & Mid(Numero, Contador, 1)
            End If
        Next

        SomenteNumeros = Retorno
    End Function
End Module
