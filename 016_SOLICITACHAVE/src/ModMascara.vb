Module ModMascara

    ' Formata o CPF (11 digitos) ou CNPJ (14 digitos) como digitado; outro tamanho (NIF) fica como esta.
    Public Function mascaraCNPJ_CPF(ByVal Numero As String) As String
        Dim XNUM As String = SomenteNumeros(Numero)
        If Len(XNUM) = 11 Then Return Format(CLng(XNUM), "000\.000\.000\-00")
        If Len(XNUM) = 14 Then Return Format(CLng(XNUM), "00\.000\.000\/0000\-00")
        Return Numero
    End Function

End Module
