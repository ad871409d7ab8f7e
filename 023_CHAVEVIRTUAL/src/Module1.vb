''' <summary>
''' Holds program-wide state as public module fields that any other code can read and write without
''' qualification, plus one helper that strips a string down to its ASCII digits. Many fields come
''' in parallel sets that share a suffix and differ only by an X or V prefix.
''' </summary>
Module Module1
    Public RETCOD As Int32

    Public XIVE As String
    Public XIDE As String
    Public XIDEV As String
    Public XVXX As String
    Public XNSERIE As String
    Public XNSERIE0 As String
    Public XTIPO As String
    Public XVERSAO As String

    Public XEMAIL As String
    Public XCGC As String
    Public XCLIENTE As String
    Public XUF As String
    Public XUNAME As String
    Public XCNAME As String

    Public XSERIAL As String
    Public XCHAVE As String

    Public VVXX As String
    Public VNSERIE As String
    Public VNSERIE0 As String
    Public VTIPO As String
    Public VVERSAO As String

    Public VEMAIL As String
    Public VCGC As String
    Public VCLIENTE As String
    Public VUF As String
    Public VUNAME As String
    Public VCNAME As String

    Public VSERIAL As String
    Public VCHAVE As String

    Public LINHA As String

    Public JSURL As String
    Public JSON As String
    Public JSONU As String

    Public ARQINS As String
    Public ARQXXX As String
    Public ARQLOG As String
    Public ARQTXT As String
    Public ARQDAT As String
    Public ARQDTH As String
    Public ARQFTP As String
    Public ARQIPG As String
    Public ARQ000 As String
    Public XNTIPO As String
    Public VNTIPO As String

    Public TXTMSG As String

    Public SKEY As String
    ''' <summary>
    ''' Starts as Nothing until some code assigns an opened key.
    ''' </summary>
    Public RKEY As Microsoft.Win32.RegistryKey


    Public Function SomenteNumeros(Numero As String) As String
        ' A Nothing argument also compares equal to "" in Visual Basic, so it returns an empty
        ' string too.
        If Numero = "" Then
            SomenteNumeros = ""
        Else
            Dim TamanhoString As Integer = Len(Numero)
            Dim I As Integer
            Dim StringNumeros As String = ""
            For I = 1 To TamanhoString
                ' Keeps only character codes 48 through 57, that is '0' to '9'; for example
                ' "12.345-6/0001" becomes "1234560001".
                If Asc(Mid(Numero, I, 1)) >= 48 And Asc(Mid(Numero, I, 1)) <= 57 Then
                    StringNumeros = StringNumeros + Mid(Numero, I, 1)
                End If
            Next I
            SomenteNumeros = StringNumeros
        End If
    End Function
End Module
