''' <summary>
''' Holds the shared XCODRID and XRETCOD results that forms set, and supplies the fixed suffix
''' appended to form titles.
''' </summary>
Module ModNORDAREN
    Public XCODRID As String
    Public XRETCOD As Integer
    Public Function INFORMAFW() As String
        Dim XMSG As String
        XMSG = " * (FW80)"
        Return XMSG
    End Function
End Module
