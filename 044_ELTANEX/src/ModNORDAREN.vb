''' <summary>
''' Holds the code and result flag the dialog sets, plus fixed title text.
''' </summary>
Module ModNORDAREN
    Public XCODRID As String
    Public XRETCOD As Integer

    Function INFORMAFW() As String
        Dim xrestx As String
        xrestx = "XX"
        Return xrestx
    End Function
End Module
