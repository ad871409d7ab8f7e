''' <summary>
''' Plain data holder: an integer Id and five string properties, with no logic or validation.
''' </summary>
Public class ResponsavelTecnico
    Public Property Id As Integer
	Public Property cpj As String
	Public Property respetec As String
    Public Property titulo As String
	Public Property xcr As String
	Public Property ncr As String
End Class
