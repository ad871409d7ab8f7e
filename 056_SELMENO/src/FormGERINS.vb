' Lists the installations registered under the current serial number on a licensing web service
' and lets the user delete one of them. On load it labels the form in the language held in XIDI,
' fetches a JSON array with an HTTP GET, fills the list box with one line per entry, and reports
' the outcome through RETCOD. Clicking a list line stores its text in ITEMSEL. The remove button
' asks for confirmation, splits that text back into its nserie0, uname and cname fields, sends
' them as JSON in a PUT, and drops the line when the service answers 1. Network and parse errors
' are caught and turned into a status code or a message.
Option Compare Text
Imports GrxCAD.EditorInput
Imports GrxCAD.Geometry
Imports GrxCAD.DatabaseServices
Imports GrxCAD.Runtime
Imports GrxCAD.ApplicationServices
Imports GrxCAD.GraphicsInterface
Imports System
Imports System.IO
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports System.Net
Imports System.Text

Public Class FormGERINS
    ''' <summary>
    ''' Holds the text of the last clicked list line. It stays empty until a click, which makes the
    ''' remove handler return at once.
    ''' </summary>
    Dim ITEMSEL As String = ""
    Dim XNSERIEY As String
    Private Sub FormGERINS_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' With Option Compare Text, this Select Case ignores case, so "en" picks the same branch
        ' as "EN".
        Select Case XIDI
            Case "BR"
                Me.Text = "GERENCIAR INSTALAÇÕES (BR)"
                BTREMOVE.Text = "REMOVER"
                BTSAIR.Text = "SAIR"
            Case "EN"
                Me.Text = "MANAGE FACILITIES (EN)"
                BTREMOVE.Text = "TO REMOVE"
                BTSAIR.Text = "GO OUT"
            Case "FR"
                Me.Text = "GÉRER LES INSTALLATIONS (FR)"
                BTREMOVE.Text = "RETIRER"
                BTSAIR.Text = "SORTIR"
            Case "ES"
                Me.Text = "ADMINISTRAR INSTALACIONES (ES)"
                BTREMOVE.Text = "PARA ELIMINAR"
                BTSAIR.Text = "SALIR"

        End Select

        LBLNSE.Text = XNSERIE0
        ' RETCOD stays 0 if the request fails. It becomes 1 when entries are listed and 2 when the
        ' service returns none.
        RETCOD = 0
        Try
            ' Acesso ao WEBAPI SELMENO. Formato JSON. HTTP GET (Seleccionar)
            JSURL = "https://licensing.example/apilisins/" + XNSERIE0
            Dim request As HttpWebRequest = TryCast( _
                        WebRequest.Create(JSURL), HttpWebRequest)
            ' If no response arrives within 10 seconds, GetResponse throws and the Catch leaves
            ' RETCOD at 0 with the list empty.
            request.Timeout = 10000   'milliseconds (10 seconds)
            Dim response As HttpWebResponse = TryCast( _
                        request.GetResponse, HttpWebResponse)
            Dim s As Stream = response.GetResponseStream
            Dim sr As StreamReader = New StreamReader(s)
            Dim RetJson As String = sr.ReadToEnd
            sr.Close()
            response.Close()
            ' Deserializing without a target type gives a JSON token, so Count and the For Each
            ' below are resolved late-bound.
            Dim ovar = JsonConvert.DeserializeObject(RetJson)
            ' An empty array disables the remove button, since there is nothing to select.
            If ovar.COUNT > 0 Then
                RETCOD = 1
                LSTLISTAINS.ClearSelected()
                For Each ojobject As JObject In ovar
                    'json objects keys
                    VNSERIE0 = ojobject.Item("nserie0")
                    VUNAME = ojobject.Item("uname")
                    VCNAME = ojobject.Item("cname")
                    VCHAVE = ojobject.Item("chave")
                    ' Under text comparison, a chave of "x" also counts as the marker.
                    If VCHAVE = "X" Then
                        ' Marked entries get "-X" after the cname, so they can be told apart in
                        ' the list.
                        LINHA = VNSERIE0 + " * " + VUNAME + " * " + VCNAME + "-X"
                    Else
                        ' For example, nserie0 "A1", uname "joe" and cname "PC01" give "A1 * joe *
                        ' PC01".
                        LINHA = VNSERIE0 + " * " + VUNAME + " * " + VCNAME
                    End If
                    LSTLISTAINS.Items.Add(LINHA)
                Next
            Else
                BTREMOVE.Enabled = False
                RETCOD = 2
            End If
            Exit Sub
        Catch
            RETCOD = 0

        End Try


    End Sub

    Private Sub BTREMOVE_Click(sender As Object, e As EventArgs) Handles BTREMOVE.Click
        Dim RESP As DialogResult

        If ITEMSEL = "" Then Exit Sub

        Select Case XIDI
            Case "BR"
                RESP = MessageBox.Show("CONFIRMA A EXCLUSÃO DE: " + vbCrLf + vbCrLf + ITEMSEL, ITEMSEL, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            Case "EN"
                RESP = MessageBox.Show("CONFIRMS THE EXCLUSION OF: " + vbCrLf + vbCrLf + ITEMSEL, ITEMSEL, MessageBoxButtons.YesNo, MessageBoxIcon.Question)

            Case "FR"
                RESP = MessageBox.Show("CONFIRME L'EXCLUSION DE: " + vbCrLf + vbCrLf + ITEMSEL, ITEMSEL, MessageBoxButtons.YesNo, MessageBoxIcon.Question)

            Case "ES"
                RESP = MessageBox.Show("CONFIRMA LA EXCLUSIÓN DE: " + vbCrLf + vbCrLf + ITEMSEL, ITEMSEL, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        End Select

        ' If XIDI matches none of the four codes, RESP keeps its default value and the request is
        ' not sent.
        If RESP = DialogResult.Yes Then
            ' Splitting "A1 * joe * PC01" on '*' gives "A1 ", " joe " and " PC01", which Trim
            ' reduces to the three field values.
            Dim ITEMDIV = ITEMSEL.Split("*"c)
            VNSERIE0 = ITEMDIV(0).Trim
            VUNAME = ITEMDIV(1).Trim
            VCNAME = ITEMDIV(2).Trim
            RETCOD = 0
            Try
                ' For the example line, this builds {"nserie0": "A1","uname": "joe","cname":
                ' "PC01"}.
                Dim Mjson As String = "{""nserie0"": """ + VNSERIE0 + """,""uname"": """ + VUNAME + """,""cname"": """ + VCNAME + """}"
                Dim Buffer As Byte() = Encoding.UTF8.GetBytes(Mjson)
                Dim JSURL As String = "https://licensing.example/apidelins"
                Dim request As HttpWebRequest = TryCast( _
                            WebRequest.Create(JSURL), HttpWebRequest)
                request.Timeout = 10000
                ' ContentLength is the UTF-8 byte count, not the character count, so accented
                ' names are measured correctly.
                request.ContentLength = Buffer.Length
                request.ContentType = "application/json"
                request.Method = "PUT"
                Dim RequestStream As Stream = request.GetRequestStream
                RequestStream.Write(Buffer, 0, Buffer.Length)
                Dim ResponseStream = request.GetResponse.GetResponseStream
                Dim Reader As StreamReader = New StreamReader(ResponseStream)
                Dim RetJson As String = Reader.ReadToEnd
                RequestStream.Close()
                Reader.Close()
                Select Case XIDI
                    Case "BR"
                        ' The response text is converted to a number for this comparison. A body
                        ' of "0" means nothing was deleted, and a non-numeric body raises an error
                        ' that reaches the Catch.
                        If RetJson = 0 Then MsgBox(XNSERIE0 + " * NÃO ENCONTRADO E NÃO DELETADO *")
                    Case "EN"
                        If RetJson = 0 Then MsgBox(XNSERIE0 + " * NOT FOUND AND NOT DELETED *")
                    Case "FR"
                        If RetJson = 0 Then MsgBox(XNSERIE0 + " * NON TROUVÉ ET NON SUPPRIMÉ *")
                    Case "ES"
                        If RetJson = 0 Then MsgBox(XNSERIE0 + " * NO ENCONTRADO Y NO ELIMINADO *")
                End Select

                If RetJson = 1 Then
                    Select Case XIDI
                        Case "BR"
                            MessageBox.Show(ITEMSEL + vbCrLf + vbCrLf + "EXCLUIDO COM SUCESSO")
                        Case "EN"
                            MessageBox.Show(ITEMSEL + vbCrLf + vbCrLf + "SUCCESSFULLY DELETED")
                        Case "FR"
                            MessageBox.Show(ITEMSEL + vbCrLf + vbCrLf + "SUPPRIMÉ AVEC SUCCÈS")
                        Case "ES"
                            MessageBox.Show(ITEMSEL + vbCrLf + vbCrLf + "ELIMINADO CON ÉXITO")
                    End Select
                    ' Removes the exact line the user clicked, then clears the selection so the
                    ' next removal needs a fresh click.
                    LSTLISTAINS.Items.Remove(ITEMSEL)
                    LSTLISTAINS.ClearSelected()
                    ' Disables the remove button once the last installation is gone.
                    If LSTLISTAINS.Items.Count = 0 Then BTREMOVE.Enabled = False
                End If
            Catch
                ' Any failure, from the connection through the numeric comparison, ends here with
                ' a "not deleted" message in the chosen language.
                Select Case XIDI
                    Case "BR"
                        MsgBox("NÃO DELETADO")
                    Case "EN"
                        MsgBox("NOT DELETED")
                    Case "FR"
                        MsgBox("NON SUPPRIMÉ")
                    Case "ES"
                        MsgBox("NO ELIMINADO")
                End Select
            End Try
        Else
            ' The user answered No, so the entry is kept and the list is left unchanged.
            Select Case XIDI
                Case "BR"
                    MessageBox.Show(ITEMSEL + vbCrLf + vbCrLf + "FOI MANTIDO")
                Case "EN"
                    MessageBox.Show(ITEMSEL + vbCrLf + vbCrLf + "WAS MAINTAINED")
                Case "FR"
                    MessageBox.Show(ITEMSEL + vbCrLf + vbCrLf + "A ÉTÉ MAINTENU")
                Case "ES"
                    MessageBox.Show(ITEMSEL + vbCrLf + vbCrLf + "FUE MANTENIDO")
            End Select
        End If
    End Sub

    Private Sub BTSAIR_Click(sender As Object, e As EventArgs) Handles BTSAIR.Click
        Me.Close()

    End Sub

    Private Sub LSTLISTAINS_Click(sender As Object, e As EventArgs) Handles LSTLISTAINS.Click
        ' A click on the empty part of the list gives no selected item, so ITEMSEL keeps its
        ' previous value.
        If LSTLISTAINS.SelectedItem IsNot Nothing Then ITEMSEL = LSTLISTAINS.SelectedItem.ToString
    End Sub
End Class
