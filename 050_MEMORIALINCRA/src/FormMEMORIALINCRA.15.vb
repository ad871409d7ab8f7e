' Converts a parcel's vertices into a local topographic system and stores the results as formatted
' text for the memorial. Two routines share that path: the geographic one first turns each
' vertex's UTM coordinates into decimal longitude and latitude, while the UTM one passes them
' unchanged. Either fills the XCellsI2/4/6 input arrays, calls its conversion routine, then reads
' back local coordinates, distances, azimuths, perimeter and area. Radio buttons set XSGL to 1 or
' 2.
Option Compare Text
Imports System.Reflection.Emit
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports Microsoft.Win32
Partial Public Class FormMEMORIALINCRA
    Inherits System.Windows.Forms.Form

    Private Sub CALCULA_LOCAL_SGL_GEO_IA()
        ' The combo value is read with Val and negated before it goes to the conversion.
        XCells13 = Val(ComboBox4.Text) * -1
        XCells15 = 2 'hemisfério (2 = Sul)
        XNCDA = NCDA
        ' The loops cover indexes 0 to XCELLNPT-1; index XCELLNPT is later given the first vertex
        ' again, so with XNPT = 5 vertices 0 to 3 are converted and slot 4 repeats vertex 0.
        XCELLNPT = XNPT - 1 'número de pontos
        Dim I As Integer
        For I = 0 To XCELLNPT - 1
            VUTMX = XCOORDX(I)
            VUTMY = XCOORDY(I)
            ' Reads VUTMX and VUTMY and leaves the geographic result in VLODEC and VLADEC, which
            ' are copied just below.
            CONVERTE_UTMGEO()
            XCellsI2(I) = VLODEC 'LONGITUDE DECIMAL
            XCellsI4(I) = VLADEC 'LATITUDE DECIMAL
            XCellsI6(I) = XCOORDZ(I) 'ALTITUDE ELIPSOIDAL geométrica
        Next I
        ' Must run after every input slot is filled, because it reads the XCellsI2/4/6 arrays and
        ' writes XCellsI16 to XCellsI20 and the totals.
        ConvertLatLonAltToSgl_GEO_IA()
        For I = 0 To XCELLNPT - 1
            XCOORDTLX(I) = XCellsI16(I).ToString("F" & NCDC)
            XCOORDTLY(I) = XCellsI17(I).ToString("F" & NCDC)
            XCOORDTLZ(I) = XCellsI18(I).ToString("F" & NCDC)
            ' UTM distance and azimuth are blanked because only local-terrain values exist in this
            ' mode.
            XDISTUTM(I) = ""
            XDISTTL(I) = XCellsI20(I).ToString("F" & NCDD) 'DISTANCIA DOS VERTICES NO TERRENO LOCAL em metros
            XAZMUTM(I) = ""
            ' Unlike the other outputs, the azimuth is stored without NCDC or NCDD formatting.
            XAZMTL(I) = XCellsI19(I) 'AZIMUTES DAS LINHAS NO TERRENO LOCAL
        Next I
        XCOORDTLX(XCELLNPT) = XCellsI16(0).ToString("F" & NCDC)
        XCOORDTLY(XCELLNPT) = XCellsI17(0).ToString("F" & NCDC)
        XCOORDTLZ(XCELLNPT) = XCellsI18(0).ToString("F" & NCDC)
        XPERILOCAL = XCells111.ToString("F2")
        XAREALOCHA = XCells19.ToString("F4")
        XAREALOCM2 = XCells191.ToString("F2")
        ' A comma decimal separator from the current culture is swapped for a point, so the text
        ' always uses a point.
        XPERILOCAL = Replace(XPERILOCAL, ",", ".")
        XAREALOCHA = Replace(XAREALOCHA, ",", ".")
        XAREALOCM2 = Replace(XAREALOCM2, ",", ".")
    End Sub
    Private Sub CALCULA_LOCAL_SGL_UTM_IA()
        XCells13 = Val(ComboBox4.Text) * -1
        XCells15 = 2 'hemisfério (2 = Sul)
        XNCDA = NCDA
        XCELLNPT = XNPT - 1 'número de pontos
        Dim I As Integer
        For I = 0 To XCELLNPT - 1
            ' Coordinates stay in UTM here, so no geographic step is needed before the conversion.
            XCellsI2(I) = XCOORDX(I)
            XCellsI4(I) = XCOORDY(I)
            XCellsI6(I) = XCOORDZ(I) 'ALTITUDE ELIPSOIDAL geométrica
        Next I
        ConvertLatLonAltToSgl_UTM_IA()
        For I = 0 To XCELLNPT - 1
            XCOORDTLX(I) = XCellsI16(I).ToString("F" & NCDC)
            XCOORDTLY(I) = XCellsI17(I).ToString("F" & NCDC)
            XCOORDTLZ(I) = XCellsI18(I).ToString("F" & NCDC)
            XDISTUTM(I) = ""
            XDISTTL(I) = XCellsI20(I).ToString("F" & NCDD) 'DISTANCIA DOS VERTICES NO TERRENO LOCAL em metros
            XAZMUTM(I) = ""
            XAZMTL(I) = XCellsI19(I) 'AZIMUTES DAS LINHAS NO TERRENO LOCAL
        Next I
        XCOORDTLX(XCELLNPT) = XCellsI16(0).ToString("F" & NCDC)
        XCOORDTLY(XCELLNPT) = XCellsI17(0).ToString("F" & NCDC)
        XCOORDTLZ(XCELLNPT) = XCellsI18(0).ToString("F" & NCDC)
        XPERILOCAL = XCells111.ToString("F2")
        XAREALOCHA = XCells19.ToString("F4")
        XAREALOCM2 = XCells191.ToString("F2")
        XPERILOCAL = Replace(XPERILOCAL, ",", ".")
        XAREALOCHA = Replace(XAREALOCHA, ",", ".")
        XAREALOCM2 = Replace(XAREALOCM2, ",", ".")
    End Sub

    Private Sub RB1_CheckedChanged(sender As Object, e As EventArgs) Handles RB1.CheckedChanged
        XSGL = 1
    End Sub

    Private Sub RB2_CheckedChanged(sender As Object, e As EventArgs) Handles RB2.CheckedChanged
        XSGL = 2
    End Sub

    ''' <summary>
    ''' Holds a control together with its position and size as Single values.
    ''' </summary>
    Private Structure ControlPlaces
        Public Contrl As System.Windows.Forms.Control
        Public Left As Single
        Public Top As Single
        Public Width As Single
        Public Height As Single
    End Structure
End Class
