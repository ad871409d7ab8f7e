''' <summary>
''' Shared input and output cells of the local-plane (SGL) calculation, and the helpers the form
''' calls through ModXSGL. Written from its callers (.12.vb, .14.vb, .15.vb and ModXSGL_IA): the
''' calculation itself is ModXSGL_IA's.
''' Inputs: XCellsI2/I4/I6 (X or longitude, Y or latitude, altitude, as text), XCells13 (central
''' meridian), XCells15 (2 = south), XNCDA (decimal places of the seconds), XCELLNPT (vertices).
''' Outputs: XCellsI16/I17/I18 (SGL E, N, U), XCellsI20 (distance), XCellsI19 (azimuth text),
''' XCells19 (area ha), XCells191 (area m2), XCells111 (perimeter).
''' </summary>
Module ModXSGL

    Public XCellsI2(99999) As String
    Public XCellsI4(99999) As String
    Public XCellsI6(99999) As String
    Public XCellsI16(99999) As Double
    Public XCellsI17(99999) As Double
    Public XCellsI18(99999) As Double
    Public XCellsI19(99999) As String
    Public XCellsI20(99999) As Double
    Public XCells13 As Double
    Public XCells15 As Integer
    Public XCells19 As Double
    Public XCells191 As Double
    Public XCells111 As Double
    Public XNCDA As Integer
    Public XCELLNPT As Integer

    Public Function Cosh(ByVal x As Double) As Double
        Return Math.Cosh(x)
    End Function

    Public Function Sinh(ByVal x As Double) As Double
        Return Math.Sinh(x)
    End Function

    ' CALCULA_LOCAL_SGL1 hands the UTM coordinates as they stand.
    Public Sub ConvertLatLonAltToSgl1()
        ConvertLatLonAltToSgl_UTM_IA()
    End Sub

    ' CALCULA_LOCAL_SGL2 hands the geographic coordinates from CONVERTE_UTMGEO (degree/minute/second text).
    Public Sub ConvertLatLonAltToSgl2()
        ConvertLatLonAltToSgl_GEO_IA()
    End Sub

End Module
