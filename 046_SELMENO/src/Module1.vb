' Holds program-wide state in public module fields and offers two helpers: a digit filter for
' strings and an online lookup of a serial number. The lookup takes the serial from XXNSERIE,
' which callers must set first, stores the raw reply in JSON and, on a match, fills VVNSERIE and
' VVVERSAO and overwrites XXVERSAO. RETCOD reports the failure cases. Option Compare Text makes
' string comparisons here case-insensitive.
Option Compare Text

Imports Newtonsoft.Json.Linq
Imports System.IO
Imports System.Net

Public Module Module1

#Region " Variaveis "
    '
    ' REFERENCIAS.......: Newtonsoft.Json 
    '
    Public RETCOD As Integer
    '
    Public XIDS As String
    Public XIVE As String
    '
    Public XVXX As String
    Public XNSERIE As String
    Public XNSERIE0 As String
    Public XTIPO As String
    Public XVERSAO As String
    Public XEMAIL As String
    Public XCGC As String
    Public XCLIENTE As String
    Public XCIDADE As String
    Public XUF As String
    Public XUNAME As String
    Public XCNAME As String
    Public XSERIAL As String
    Public XCHAVE As String
    Public XNSEANT As String
    Public XVERANT As String
    Public XNDATA As String
    Public XNN As String
    Public XPP As String
    Public XCADV As String
    '
    Public VVXX As String
    Public VNSERIE As String
    Public VNSERIE0 As String
    Public VTIPO As String
    Public VVERSAO As String
    Public VEMAIL As String
    Public VCGC As String
    Public VCLIENTE As String
    Public VCIDADE As String
    Public VUF As String
    Public VUNAME As String
    Public VCNAME As String
    Public VSERIAL As String
    Public VCHAVE As String
    Public VNSEANT As String
    Public VVERANT As String
    Public VNDATA As String
    Public VNN As String
    Public VPP As String
    Public VCADV As String
    '
    Public LINHA As String
    Public JSURL As String
    '
    Public JSON As String
    '
    Public ARQINS As String
    Public ARQXXX As String 
    Public ARQLOG As String ' PODERIA SER = ARQXXX ( TALVEZ ... )
    Public ARQTXT As String
    Public ARQDAT As String ' NOME DA PASTA ENCONTRADO PARA O USUARIO ED6OU PARA A REDE 
    Public ARQDTH As String
    Public ARQFTP As String
    Public ARQIPG As String
    '
    Public ARQ000 As String
    '
    Public XNTIPO As String
    Public VNTIPO As String

    Public XIDVE As String
    Public XIDI As String
    Public XIDEV As String
    Public XIDE As String
    Public VTOTD As String
    Public VUDATA As String
    Public XIMG As String      '212 BYTES IMAGE
    Public XTXT As String      '512 BYTES TEXT
    Public VMSG As String      ' 33 CPF's
    Public XNVYY As String      ' CHAVE CODIFICADA
    Public VNVYY As String      ' CHAVE DECODIFICADA

    Public XXNSERIE As String     ' USUARIO MONTA SUA CHAVE USANDO ESTE NUMERO DE SERIE
    Public XXVERSAO As String     ' USUARIO MONTA SUA CHAVE USANDO ESTE CODIGO DE VERSAO. ( NAO PODE SER NULO ou nao preenchido )

    Public VVNSERIE As String     ' RETORNA CASO HAJA UMA NOVA VERSAO DE NUMERO DE SERIE.
    Public VVVERSAO As String     ' RETORNA UM CODIGO DE VERSAO.

    '
    Public NOMEPROG As String
    '
#End Region
    '
    Public Function SomenteNumeros(ByVal Numero As String) As String
        '
        If Numero = "" Then Return ""
        ' An empty or Nothing input returns at once. Otherwise the loop walks the string with
        ' 1-based Mid and keeps each character whose code lies between those of 0 and 9, so
        ' "12.345-6" gives "123456" and text without digits gives "".
        Dim Vtam As Integer = Len(Numero)
        Dim Vtmp As String = ""
        '
        Dim II As Integer
        '
        For II = 1 To Vtam
            '
            If Asc(Mid(Numero, II, 1)) >= Asc("0") And
               Asc(Mid(Numero, II, 1)) <= Asc("9") Then

                Vtmp = Vtmp & Mid(Numero, II, 1)
                '
            End If
            '
        Next
        '
        Return Vtmp
        '
    End Function
    '
    Sub SUBCONREGISTROVA()
        ' Any exception in this block, whether a network error, a timeout or a reply that is not a
        ' JSON object, ends in the catch below.
        Try
            '
            Dim WEBADD As String = "https://registro.example/apiconregistrova/" + XXNSERIE
            '
            Dim request As HttpWebRequest = TryCast(WebRequest.Create(WEBADD), HttpWebRequest)
            ' Timeout is in milliseconds, so GetResponse waits up to ten seconds before throwing.
            request.Timeout = 10000
            '
            Dim response As HttpWebResponse = TryCast(request.GetResponse(), HttpWebResponse)

            Dim receiveStream As Stream = response.GetResponseStream()

            Dim readStream As StreamReader = New StreamReader(receiveStream)

            ' The whole body is kept as text in the public JSON field, so callers can still see
            ' the raw reply when no match is found.
            Dim XJSON As String = readStream.ReadToEnd()
            '
            JSON = XJSON
            '
            readStream.Close()
            response.Close()
            '
            If Len(JSON) > 0 Then
                '
                Dim jsonObjectt As Object = JObject.Parse(JSON)
                '
                If jsonObjectt.COUNT > 0 Then
                    '
                    VVNSERIE = jsonObjectt.Item("nserie").ToString()
                    VVVERSAO = jsonObjectt.Item("versao").ToString()
                    ' The version the caller supplied is replaced by the server's verant value. A
                    ' missing key makes Item return Nothing, and the ToString call then throws
                    ' into the catch. The success path leaves RETCOD unchanged.
                    XXVERSAO = jsonObjectt.Item("verant").ToString()
                    '
                    MsgBox("ESTE NUMERO DE SERIE FOI ATUALIZADO PARA A NOVA VERSÃO: " + vbCrLf + vbCrLf + XXNSERIE + " " + XXVERSAO + " >>> " + VVNSERIE + " " + VVVERSAO + vbCrLf + vbCrLf + "BAIXE E INSTALE A NOVA VERSÃO " + vbCrLf + "E HABILTE COM O NOVO NUMERO DE SERIE.", MsgBoxStyle.Exclamation, "CHAVE VIRTUAL")
                    '
                Else
                    '
                    RETCOD = 2
                    '
                    MsgBox("NÃO ENCONTRADOXX")
                    '
                End If
                '
            Else
                '
                RETCOD = 3
                '
                MsgBox("NÃO ENCONTRADOYY")
                '
            End If

        Catch ex As Exception
            '
            RETCOD = 0

            ' This message is shown for every caught exception, including parse errors, not only
            ' for a lost connection.
            MsgBox("SEM INTERNET")

        End Try


    End Sub
    '
End Module
