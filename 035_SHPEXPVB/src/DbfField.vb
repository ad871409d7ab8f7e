''' <summary>
''' Holds one column's name, one-character type code, length and decimal count.
''' </summary>
Public Class DbfField
    Public Property Name As String
    Public Property Type As Char
    Public Property Length As Integer
    Public Property Decimals As Integer
End Class
