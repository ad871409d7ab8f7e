' Carries one property record as a plain container: an integer Id and twelve text properties, with
' no behaviour of its own, so any loading or checking is done by the code that fills it.
Imports System.Data.OleDb
Imports System.Windows.Forms

'****************************************************************************
' BUSCA DATA CADASTRO 
'***************************************************************************
Public Class Imovel
    ''' <summary>
    ''' Id starts at 0 and every String property starts as Nothing until assigned.
    ''' </summary>
    Public Property Id As Integer
    Public Property cpj As String
    Public Property imovel As String
    Public Property proprieta As String
    Public Property cpfpj As String
    Public Property matricula As String
    Public Property cartorio As String
    Public Property codincra As String
    Public Property certifica As String
    Public Property municipio As String
    Public Property estado As String
    Public Property comarca As String
    Public Property atrt As String

End Class
