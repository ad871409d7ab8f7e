' Plain data for one feature: id, area, perimeter, kind, coordinates.
Imports System.Collections.Generic

Public Class ShpFeature
    Public Property Id As Integer
    Public Property Area As Double
    Public Property Perimetro As Double
    ''' <summary>
    ''' Starts as empty text rather than Nothing.
    ''' </summary>
    Public Property Kind As String = ""

    Public Property Points As New List(Of Double())()
End Class
