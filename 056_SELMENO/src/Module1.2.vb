' Registration helpers that pass data through shared module fields rather than parameters.
' SomenteNumeros filters a string down to its digits. SUB_UPDCADASTRO posts XNSERIE, with XCGC and
' XEMAIL when asked, and stores the raw reply in JSONU. SUBCONREGISTROVA asks whether serial
' XXNSERIE moved to a newer version and warns the user. Both network routines call SET_TLS before
' creating a request. Option Compare Text makes string comparisons here case-insensitive.
Option Compare Text
Imports System.Net.Mail
Imports Newtonsoft.Json
Imports System.Security.Cryptography
Imports System.Text
Imports Newtonsoft.Json.Linq
Imports System.Net
Imports System.IO
Public Partial Module Module1

    ''' <summary>
    ''' Always returns the fixed text " * FW=80".
    ''' </summary>
    Public Function INFORMAFW() As String
        ' INFORMA O FW
        Dim Retorno As String = " * FW=80"

        INFORMAFW = Retorno

    End Function

    Public Function SomenteNumeros(ByVal Numero As String) As String

        Dim TotLinha As Integer, IND As Integer

        ' In VB, Nothing = "" is True, so a Nothing argument also returns "".
        If Numero = "" Then
            SomenteNumeros = ""
            Exit Function
        End If

        TotLinha = Len(Numero)
        Dim Retorno As String = ""

        For IND = 1 To TotLinha
            ' Keeps characters with codes 48 to 57, the digits '0' to '9', e.g. "A1-2b3" gives
            ' "123".
            If Asc(Mid(Numero, IND, 1)) >= 48 And Asc(Mid(Numero, IND, 1)) <= 57 Then
                Retorno = Retorno + Mid(Numero, IND, 1)
            End If
        Next

        Return Retorno

    End Function

    Public Sub SUB_UPDCADASTRO(ATUCGC As Boolean, ATUEMAIL As Boolean)

        Try
            Dim sb As New StringBuilder()

            ' nserie is always sent, while cgc and email are added only when their flags are True;
            ' e.g. (True, False) gives {"nserie":"…","cgc":"…"}.
            sb.Append("{""nserie"":""" & XNSERIE & """")

            If ATUCGC Then
                sb.Append(",""cgc"":""" & XCGC & """")
            End If

            If ATUEMAIL Then
                sb.Append(",""email"":""" & XEMAIL & """")
            End If

            sb.Append("}")

            Dim postData As Byte() = Encoding.UTF8.GetBytes(sb.ToString())

            Dim url As String = "https://servidor-api.example/apiupdcadastro"

            SET_TLS()

            Dim request As HttpWebRequest = TryCast(WebRequest.Create(url), HttpWebRequest)
            request.Method = "POST"
            request.ContentType = "application/json"
            ' The length comes from the UTF-8 byte count, not the character count, so accented
            ' characters that take two bytes are counted correctly.
            request.ContentLength = postData.Length
            request.Timeout = 15000

            ' The body must be written and its stream closed before GetResponse sends the request.
            Using reqStream As Stream = request.GetRequestStream()
                reqStream.Write(postData, 0, postData.Length)
            End Using

            ' LÊ A RESPOSTA
            Using response As HttpWebResponse = TryCast(request.GetResponse(), HttpWebResponse)
                Using reader As New StreamReader(response.GetResponseStream())
                    JSONU = reader.ReadToEnd()
                End Using
            End Using

        Catch
            ' Any failure, whether network, a 15-second timeout or an error status (GetResponse
            ' throws WebException), leaves JSONU empty, so callers can test it against "".
            JSONU = ""
        End Try

    End Sub

    Public Sub SUBCONREGISTROVA()

        ' CHAMA API PARA VER SE EXISTE OUTRA VERSÃO DESSE NUMERO DE SERIE
        Try
            ' Reads XXNSERIE, not XNSERIE.
            Dim XSITE As String = "https://servidor-api.example/apiconregistrova/" + XXNSERIE
            SET_TLS()
            Dim request As HttpWebRequest = TryCast(WebRequest.Create(XSITE), HttpWebRequest)
            request.Timeout = 10000
            Dim response As HttpWebResponse = TryCast(request.GetResponse(), HttpWebResponse)
            Dim responseStream As Stream = response.GetResponseStream()
            Dim reader As New StreamReader(responseStream)
            Dim jsonResponse As String = reader.ReadToEnd()
            JSON = jsonResponse

            reader.Close()
            response.Close()

            ' An empty body gives RETCOD 3, an empty object gives 2 and an exception gives 0; when
            ' a record is found, RETCOD is left unchanged.
            If Len(JSON) > 0 Then
                Dim jsonData As JObject = JObject.Parse(JSON)
                If jsonData.Count > 0 Then

                    VVNSERIE = jsonData("nserie").ToString()
                    VVVERSAO = jsonData("versao").ToString()
                    ' XXVERSAO is overwritten with the server's "verant" value, which the message
                    ' then shows as the old version beside the new VVNSERIE and VVVERSAO.
                    XXVERSAO = jsonData("verant").ToString()

                    ' usa novas versoes nas variaveis vv

                    MsgBox("ESTE NUMERO DE SERIE FOI ATUALIZADO PARA A NOVA VERSÃO: " + vbCrLf + vbCrLf + XXNSERIE + " " + XXVERSAO + " >>> " + VVNSERIE + " " + VVVERSAO + vbCrLf + vbCrLf + "BAIXE E INSTALE A NOVA VERSÃO " + vbCrLf + "E HABILITE COM O NOVO NUMERO DE SERIE.", vbExclamation, "CHAVE VIRTUAL")

                Else
                    RETCOD = 2
                    MsgBox("Numero de serie nao encontrado no servidor." & vbCrLf & _
                           "Serial number not found on the server.", vbExclamation, "CHAVE VIRTUAL")
                End If
            Else
                RETCOD = 3
                MsgBox("O servidor nao respondeu. Tente novamente mais tarde." & vbCrLf & _
                       "The server did not respond. Please try again later.", vbExclamation, "CHAVE VIRTUAL")
            End If
        Catch
            RETCOD = 0
            MsgBox("SEM INTERNET")
        End Try

    End Sub

End Module
