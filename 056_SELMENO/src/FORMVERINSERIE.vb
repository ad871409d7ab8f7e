' On load, looks up the serial number in XNSERIE on the license server and copies the JSON answer
' into the shared V* module fields. It then sets RETCOD, shows a message and closes itself, so the
' caller reads RETCOD and the V* fields once the form has closed. XNSERIE must be set before the
' form is shown. RETCOD is 1 when the record is found, 2 for an empty JSON object, 3 for an empty
' body, and 0 when any exception occurs.
Imports System.Security.Cryptography
Imports Newtonsoft.Json.Linq
Imports Newtonsoft.Json
Imports System.Net
Imports System.IO
Public Class FormVERINSERIE

    Private Sub FormVERINSERIE_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' CHAVE VIRTUAL > API

        RETCOD = 0
        VNSERIE = ""
        VTIPO = ""
        VVERSAO = ""
        VEMAIL = ""
        VCLIENTE = ""
        VCGC = ""
        VUF = ""

        Try
            Dim XSITE As String = "https://servidor-licencas.example/checklicense/" + XNSERIE
            ' Replaces the whole protocol setting with TLS 1.2 alone, whereas SET_TLS adds TLS 1.2
            ' to the flags already set.
            ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12
            Dim request As HttpWebRequest = TryCast(WebRequest.Create(XSITE), HttpWebRequest)
            ' A timeout after 5 seconds raises WebException, which goes to Catch and gives RETCOD
            ' 0.
            request.Timeout = 5000
            Dim response As HttpWebResponse = TryCast(request.GetResponse(), HttpWebResponse)
            Dim responseStream As Stream = response.GetResponseStream()
            Dim reader As New StreamReader(responseStream)
            Dim jsonResponse As String = reader.ReadToEnd()
            JSON = jsonResponse

            reader.Close()
            response.Close()

            If Len(JSON) > 0 Then
                Dim jsonData As JObject = JObject.Parse(JSON)
                If jsonData.Count > 0 Then

                    ' A missing key yields Nothing, so ToString throws and the Catch branch runs.
                    VNSERIE = jsonData("nserie").ToString()
                    VTIPO = jsonData("tipo").ToString()
                    ' Serial and type are joined, e.g. "123" + "A" gives "123A".
                    VNSERIE0 = VNSERIE + VTIPO
                    VVERSAO = jsonData("versao").ToString()
                    VEMAIL = jsonData("email").ToString()
                    ' Keeps only digits, e.g. "12.345/0001-99" gives "12345000199".
                    VCGC = SomenteNumeros(jsonData("cgc").ToString())
                    VCLIENTE = jsonData("cliente").ToString().Trim()
                    VUF = "XX"
                    RETCOD = 1

                    MsgBox("ENCONTRADO")

                Else
                    RETCOD = 2
                    MsgBox("NÃO ENCONTRADOXX")
                End If
            Else
                RETCOD = 3
                MsgBox("NÃO ENCONTRADOYY")
            End If
        Catch
            RETCOD = 0
            VNSERIE = "X"
            MsgBox("SEM INTERNET")
        End Try

        Me.Close()
    End Sub

End Class
