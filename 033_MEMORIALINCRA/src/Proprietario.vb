''' <summary>
''' Plain data holder with an integer Id and eight string properties; it has no logic or validation,
''' so unset strings stay Nothing and Id stays 0.
''' </summary>
Public class Proprietario

    Public Property Id As Integer
	Public Property cpj As String
	Public Property proprieta As String
	Public Property identifica As String
	Public Property endereco As String
	Public Property cpfpj As String
	Public Property conjuge As String
	Public Property conjudenti As String
	Public Property conjucpf As String
End class
