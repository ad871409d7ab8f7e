' Exposes LISP-callable functions, marked with Teigha's LispFunction attribute, that convert
' geographic coordinates between geodetic datums, download text or files from a URL, rotate an
' image and put it on the clipboard, and forward coordinates to a UTM routine. The datum
' conversions take their inputs from class fields (IDAT1, IDAT2, LAT1GR, LON1GR, ALT1) and write
' their results to other fields (LAT2GR, LON2GR, ALT2), so the caller must set the fields first
' and read the results before another call overwrites them. A private routine computes meridian
' convergence and point scale factor from decimal degrees and leaves them in VVCM and VVFE. With
' Option Compare Text, string comparisons such as hemisphere letters ignore case.
Option Compare Text

Imports Teigha.Runtime
Imports Teigha.DatabaseServices
Imports Teigha.Colors
Imports Teigha.Geometry
Imports Teigha.GraphicsInterface
Imports System.Math
Imports System.Net
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.IO


Imports System.Windows.Forms

Partial Public Class ClassELTANEX
    Implements IExtensionApplication


#Region "FC/ CONVERSÃO DE COORDENADAS GEOGRÁFICAS PARA UTM 2000"
    ''' <summary>
    ''' LISP entry ELTANEX2 expects five arguments in this order: source datum index, target datum
    ''' index, latitude and longitude in decimal degrees, and height. It copies them into the shared
    ''' fields, runs CONV_DATUM2 and returns its three results. A missing argument makes args(n)
    ''' throw, and a value that CType cannot convert fails the cast before any conversion runs.
    ''' </summary>
    <LispFunction("ELTANEX2")>
    Public Function FCADTUM2(rbfArgs As ResultBuffer) As ResultBuffer
        Dim args As Array = rbfArgs.AsArray()

        IDAT1 = CType(CType(args(0), TypedValue).Value, Integer)
        IDAT2 = CType(CType(args(1), TypedValue).Value, Integer)
        LAT1GR = CType(CType(args(2), TypedValue).Value, Double)
        LON1GR = CType(CType(args(3), TypedValue).Value, Double)
        ALT1 = CType(CType(args(4), TypedValue).Value, Double)

        ' CONV_DATUM2 reads and writes only class fields, so the five assignments above must come
        ' before this call, and the results must be read right after it.
        CONV_DATUM2()

        Dim resbuf As New ResultBuffer()
        ' Each value is a LISP real. Results come back as latitude, longitude, then
        ' ALT2.
        resbuf.Add(New TypedValue(LispDataType.Double, LAT2GR))
        resbuf.Add(New TypedValue(LispDataType.Double, LON2GR))
        resbuf.Add(New TypedValue(LispDataType.Double, ALT2))

        Return resbuf
    End Function
    ''' <summary>
    ''' Converts through Earth-centred coordinates in three steps: geodetic to X, Y, Z on the source
    ''' ellipsoid, a translation by the difference of the two datums' shift triples, then an
    ''' iterative conversion back to geodetic on the target ellipsoid. When both indices are the
    ''' same, the shift cancels and the result matches the input to within the iteration tolerance.
    ''' </summary>
    Private Sub CONV_DATUM2()

        Dim i, j As Integer
        Dim NDOC1, NDOC2 As String
        Dim A1, A2, ACHAT1, ACHAT2, e1SQ2, e2SQ2 As Double
        Dim DX1, DY1, DZ1, DX2, DY2, DZ2 As Double

        'DATUM Causador de Coordenadas
        Select Case IDAT1
            ' Indices outside 0 to 5 match no Case, so A1, ACHAT1 and DX1, DY1, DZ1 keep their
            ' default value of zero.
            Case 0
                i = 0
                NDOC1 = "SAD-69"
                A1 = 6378160.0
                ' ACHAT1 is the flattening f (not 1/f); e1SQ2 below depends on that.
                ACHAT1 = 1 / 298.25
                DX1 = -67.35
                DY1 = 3.88
                DZ1 = -38.22
            Case 1
                i = 1
                NDOC1 = "Córrego Alegre"
                A1 = 6378388.0
                ACHAT1 = 1 / 297.0
                DX1 = -206.05
                DY1 = 168.28
                DZ1 = -3.82
            Case 2
                i = 2
                NDOC1 = "WGS-84"
                A1 = 6378137
                ACHAT1 = 1 / 298.257223563
                DX1 = 0
                DY1 = 0
                DZ1 = 0
            Case 3
                i = 3
                NDOC1 = "SIRGAS2000"
                A1 = 6378137
                ACHAT1 = 1 / 298.257222101
                DX1 = 0
                DY1 = 0
                DZ1 = 0
            Case 4
                i = 4
                NDOC1 = "Datum 73"
                A1 = 6378388.0
                ACHAT1 = 1 / 297.0
                DX1 = -223.2
                DY1 = 110.2
                DZ1 = 36.6
            Case 5
                i = 5
                NDOC1 = "ETRS89"
                A1 = 6378137
                ACHAT1 = 1 / 298.257222101
                DX1 = 0
                DY1 = 0
                DZ1 = 0
        End Select

        'DATUM Conversão de Coordenadas
        Select Case IDAT2
            Case 0
                j = 0
                NDOC2 = "SAD-69"
                A2 = 6378160.0
                ACHAT2 = 1 / 298.25
                DX2 = -67.35
                DY2 = 3.88
                DZ2 = -38.22
            Case 1
                j = 1
                NDOC2 = "Córrego Alegre"
                A2 = 6378388.0
                ACHAT2 = 1 / 297.0
                DX2 = -206.05
                DY2 = 168.28
                DZ2 = -3.82
            Case 2
                j = 2
                NDOC2 = "WGS-84"
                A2 = 6378137
                ACHAT2 = 1 / 298.257223563
                DX2 = 0
                DY2 = 0
                DZ2 = 0
            Case 3
                j = 3
                NDOC2 = "SIRGAS2000"
                A2 = 6378137
                ACHAT2 = 1 / 298.257222101
                DX2 = 0
                DY2 = 0
                DZ2 = 0
            Case 4
                j = 4
                NDOC2 = "Datum 73"
                A2 = 6378388.0
                ACHAT2 = 1 / 297.0
                DX2 = -223.2
                DY2 = 110.2
                DZ2 = 36.6
            Case 5
                j = 5
                NDOC2 = "ETRS89"
                A2 = 6378137
                ACHAT2 = 1 / 298.257222101
                DX2 = 0
                DY2 = 0
                DZ2 = 0
        End Select

        'Variaveis de Convesrão de Coordenadas
        Dim LAT1, LON1, ELI1, LATI, LONI, RLOT, RLAT, ELIP, MELI As Double

        LAT1 = LAT1GR * Math.PI / 180.0
        LON1 = LON1GR * Math.PI / 180.0
        ELI1 = ALT1

        ' e² = 2f − f². For WGS-84, with f = 1/298.257223563, this gives about 0.0066943800.
        e1SQ2 = 2 * ACHAT1 - (1 * ACHAT1) ^ 2
        ' RLOT is the prime vertical radius N = a/√(1 − e² sin²φ). It equals A1 at the equator and
        ' grows toward the poles.
        RLOT = A1 / Sqrt(1 - e1SQ2 * (Sin(LAT1)) ^ 2)
        ' LATI, LONI and RLAT receive the Earth-centred X, Y and Z. Z uses N(1 − e²) rather than N
        ' because the ellipsoid is flattened along its axis.
        LATI = (RLOT + ELI1) * Cos(LAT1) * Cos(LON1)
        LONI = (RLOT + ELI1) * Cos(LAT1) * Sin(LON1)
        RLAT = (RLOT * (1 - e1SQ2) + ELI1) * Sin(LAT1)

        Dim LATF, LONF, ELIF, LATS, LONS, ELIS, RLOM, RLOA As Double
        ' Each datum's triple is measured against the same reference, so adding the source triple
        ' and subtracting the target triple moves the point between frames. For example, SAD-69 to
        ' WGS-84 adds −67.35, 3.88 and −38.22. WGS-84, SIRGAS2000 and ETRS89 all have zero shifts,
        ' so conversions among them change only the ellipsoid.
        LATS = LATI + (DX1 - DX2)
        LONS = LONI + (DY1 - DY2)
        ELIS = RLAT + (DZ1 - DZ2)

        e2SQ2 = 2 * ACHAT2 - (1 * ACHAT2) ^ 2
        ' The source latitude is the starting guess. The shifts are only tens to hundreds of
        ' metres, so it starts close to the answer.
        LATF = LAT1
        ' Fixed-point iteration: each pass computes N from the current latitude, then a new
        ' latitude from tan φ = (Z + N e² sin φ)/p, where p = √(X² + Y²). It stops once N changes
        ' by no more than 1e-11 m between passes. If A2 is zero because no Case matched, MELI is
        ' zero on the first pass and the loop ends there.
        Do
            RLOM = A2 / Sqrt(1 - e2SQ2 * (Sin(LATF)) ^ 2)
            LATF = Math.Atan((ELIS + RLOM * e2SQ2 * Sin(LATF)) / Sqrt(LATS * LATS + LONS * LONS))
            MELI = A2 / Sqrt(1 - e2SQ2 * (Sin(LATF)) ^ 2) - RLOM
        Loop While (Math.Abs(MELI) > 10 ^ -11)
        LONF = Math.Atan(LONS / LATS)
        ' Height above the target ellipsoid from the shifted geocentric position.
        ELIF = Sqrt(LATS * LATS + LONS * LONS) / Cos(LATF) - A2 / Sqrt(1 - e2SQ2 * (Sin(LATF)) ^ 2)


        'Variaveis 2GR e UTM
        Dim LON2, LAT2, ELI2 As Double

        ' Converts the radians back to degrees and publishes them through the shared fields that
        ' FCADTUM2 reads.
        LAT2 = LATF * 180.0 / Math.PI
        LON2 = LONF * 180.0 / Math.PI
        ELI2 = ELIF

        LAT2GR = LAT2
        LON2GR = LON2
        ALT2 = ELI2

    End Sub
    ''' <summary>
    ''' Reads the same input fields as CONV_DATUM2 and writes the same output fields, but uses
    ''' closed-form shift formulas instead of a geocentric round trip. The shift comes from six
    ''' hard-coded datum pairs, each signed by direction. Ellipsoid parameters are set only for
    ''' indices 0 to 3.
    ''' </summary>
    Private Sub CONV_DATUMX()

        Dim LAT1, LON1, ELI1 As Double
        Dim IDAT1X, IDAT2X As Integer
        LAT1 = LAT1GR
        LON1 = LON1GR
        ELI1 = ALT1
        Dim SAD69 As Integer = 0
        Dim CorregoAlegre As Integer = 1
        Dim WGS84 As Integer = 2
        Dim SIRGAS2000 As Integer = 3
        Dim NDOCSAD69 As String = "SAD-69"
        Dim NDOCCorregoAlegre As String = "Córrego Alegre"
        Dim NDOCWGS84 As String = "WGS-84"
        Dim NDOCSIRGAS2000 As String = "SIRGAS2000"
        Dim SEMIEIXOMAIORSAD69 As Double = 6378160.0
        Dim SEMIEIXOMAIORCorregoAlegre As Double = 6378388.0
        Dim SEMIEIXOMAIORWGS84 As Double = 6378137.0
        Dim SEMIEIXOMAIORSIRGAS2000 As Double = 6378137.0
        Dim Achatamento1SAD69 As Double = 298.25000004
        Dim Achatamento1CorregoAlegre As Double = 297.00074502
        Dim Achatamento1WGS84 As Double = 298.257223563
        Dim Achatamento1SIRGAS2000 As Double = 298.257222101
        Dim SEMIEIXOMAIOR1, Achatamento1, SEMIEIXOMAIOR2, Achatamento2 As Double
        Dim LAT2, LON2, ELI2, Excentricidade1, SegundaExcentricidade1, Achatamento, SemiEixoPolar, Excentricidade2, SegundaExcentricidade2 As Double
        Dim V, RV, RL, RN, DeltaZ, DELTAX, DELTAY As Double
        Dim deltaxSADCorregoALegre As Double = 138.7
        Dim deltaySADCorregoALegre As Double = -66.87
        Dim deltaxCorregoALegreSAD As Double = -deltaxSADCorregoALegre + deltaySADCorregoALegre
        Dim deltaxSADWGS84 As Double = -67.348
        Dim deltaySADWGS84 As Double = -206.048
        Dim deltaxSADSIRGAS2000 As Double = 0.478
        Dim TOTALdeltax As Double
        Dim IDELTAX As Integer
        Dim deltazSADCorregoALegre As Double = -164.4
        Dim deltazCorregoALegreSAD As Double = 4.37
        Dim deltazSomaSADCorregoALegre As Double = -deltazSADCorregoALegre + deltazCorregoALegreSAD
        Dim deltazSADWGS84 As Double = 3.879
        Dim deltazSADSIRGAS2000 As Double = 160.52100000000002
        Dim deltaySADSIRGAS2000 As Double = 0.491
        Dim TOTALdeltay As Double
        Dim deltayCorregoAlegreWGS84 As Double = -34.4
        Dim deltaxCorregoAlegreWGS84 As Double = -38.52
        Dim deltaySomaCorregoAlegreWGS84 As Double = -deltayCorregoAlegreWGS84 + deltaxCorregoAlegreWGS84
        Dim deltaysigorCorregoAlegreWGS84 As Double = -38.223
        Dim deltayCorregoAlegreSIRGAS2000 As Double = -3.8230000000000004
        Dim deltaxCorregoAlegreSIRGAS2000 As Double = -0.297
        Dim TOTALdeltaz As Double
        Dim IDAT1F, IDELTAZ, IDELTAX1, IDELTAY1 As Integer
        Dim IDATX, IDELTAX2, IDELTAY2 As Integer
        ' Each of IDAT1F, IDELTAZ, IDELTAX1, IDELTAY1, IDELTAX2 and IDELTAY2 is +1 for one
        ' direction of a datum pair, −1 for the reverse and 0 otherwise. The six pairs are
        ' distinct, so at most one flag is nonzero for any IDAT1/IDAT2 combination.
        If IDAT1 = SAD69 And IDAT2 = CorregoAlegre Then
            ' SAD => Corrego Alegre
            IDAT1F = 1
        Else
            If IDAT1 = CorregoAlegre And IDAT2 = SAD69 Then
                ' Corrego Alegre => SAD
                IDAT1F = -1
            Else
                IDAT1F = 0
            End If
        End If

        If IDAT1 = SAD69 And IDAT2 = WGS84 Then
            ' SAD => WGS84
            IDELTAZ = 1
        Else
            If IDAT1 = WGS84 And IDAT2 = SAD69 Then
                '  WGS84 => SAD
                IDELTAZ = -1
            Else
                IDELTAZ = 0
            End If
        End If

        ' Maior DELTAZ
        Dim MaiorDeltaZ As Integer
        Dim MenorDeltaZ As Integer
        ' MaiorDeltaZ and MenorDeltaZ hold the running maximum and minimum of the flags computed
        ' so far. After the sixth flag, whichever one is nonzero holds the matching pair's sign.
        MaiorDeltaZ = IDAT1F
        MenorDeltaZ = IDAT1F
        If IDELTAZ > MaiorDeltaZ Then
            MaiorDeltaZ = IDELTAZ
        End If

        If IDELTAZ < MenorDeltaZ Then
            MenorDeltaZ = IDELTAZ
        End If

        If IDAT1 = CorregoAlegre And IDAT2 = WGS84 Then
            '  CorregoAlegre => WGS84
            IDELTAX1 = 1
        Else
            If IDAT1 = WGS84 And IDAT2 = CorregoAlegre Then
                ' WGS84 => CorregoAlegre
                IDELTAX1 = -1
            Else
                IDELTAX1 = 0
            End If
        End If

        ' Maior DELTAX
        If IDELTAX1 > MaiorDeltaZ Then
            MaiorDeltaZ = IDELTAX1
        End If
        If IDELTAX1 < MenorDeltaZ Then
            MenorDeltaZ = IDELTAX1
        End If

        If IDAT1 = SAD69 And IDAT2 = SIRGAS2000 Then
            ' SAD => SIRGAS2000
            IDELTAY1 = 1
        Else
            If IDAT1 = SIRGAS2000 And IDAT2 = SAD69 Then
                ' SIRGAS2000 => SAD
                IDELTAY1 = -1
            Else
                IDELTAY1 = 0
            End If
        End If
        If IDELTAY1 > MaiorDeltaZ Then
            MaiorDeltaZ = IDELTAY1
        End If
        If IDELTAY1 < MenorDeltaZ Then
            MenorDeltaZ = IDELTAY1
        End If

        If IDAT1 = CorregoAlegre And IDAT2 = SIRGAS2000 Then
            ' CorregoAlegre => SIRGAS2000
            IDELTAX2 = 1
        Else
            If IDAT1 = SIRGAS2000 And IDAT2 = CorregoAlegre Then
                ' SIRGAS2000 => CorregoAlegre
                IDELTAX2 = -1
            Else
                IDELTAX2 = 0
            End If
        End If

        If IDELTAX2 > MaiorDeltaZ Then
            MaiorDeltaZ = IDELTAX2
        End If
        If IDELTAX2 < MenorDeltaZ Then
            MenorDeltaZ = IDELTAX2
        End If

        If IDAT1 = SIRGAS2000 And IDAT2 = WGS84 Then
            ' SIRGAS2000 => WGS84
            IDELTAY2 = 1
        Else
            If IDAT1 = WGS84 And IDAT2 = SIRGAS2000 Then
                ' WGS84 => SIRGAS2000
                IDELTAY2 = -1
            Else
                IDELTAY2 = 0
            End If
        End If

        If IDELTAY2 > MaiorDeltaZ Then
            MaiorDeltaZ = IDELTAY2
        End If
        If IDELTAY2 < MenorDeltaZ Then
            MenorDeltaZ = IDELTAY2
        End If
        ' The order of this list sets the column used in Delta, deltayi and deltazi below:
        ' position k of the list selects element k of each table.
        Dim IndicedeltaZ() As Integer = {IDAT1F, IDELTAZ, IDELTAX1, IDELTAY1, IDELTAX2, IDELTAY2}
        Dim ListaIDeltaz As New List(Of Integer)(IndicedeltaZ)

        ' Variavel Março Zero

        If MaiorDeltaZ <> 0 Then
            ' IDATX becomes the single nonzero flag (+1 or −1), or 0 when no pair matches. For
            ' WGS-84 to SAD-69, IDELTAZ = −1 gives maximum 0 and minimum −1, so IDATX = −1.
            IDATX = MaiorDeltaZ
        Else
            IDATX = MenorDeltaZ
        End If


        ' IndexOf returns the first match. With one nonzero flag, that is the flag's position; in
        ' the example it returns 1, so IDAT1X = 2. When IDATX is 0, IndexOf returns 0, IDAT1X is
        ' 1, and the multiplication by IDATX below makes all three totals zero.
        IDAT1X = ListaIDeltaz.IndexOf(IDATX) + 1

        Dim Delta() As Double = {deltaxSADCorregoALegre, deltaySADCorregoALegre, deltaxCorregoALegreSAD, deltaxSADWGS84, deltaySADWGS84, deltaxSADSIRGAS2000}
        ' In the WGS-84 to SAD-69 example, TOTALdeltax = Delta(1) × −1 = −(−66.87) = 66.87.
        TOTALdeltax = Delta(IDAT1X - 1) * IDATX                                                         ' TOTAL deltax

        Dim IDAT2X1 As Integer
        IDAT2X1 = IDAT1 + 1
        Dim deltayi() As Double = {deltazSADCorregoALegre, deltazCorregoALegreSAD, deltazSomaSADCorregoALegre, deltazSADWGS84, deltazSADSIRGAS2000, deltaySADSIRGAS2000}
        TOTALdeltay = deltayi(IDAT1X - 1) * IDATX                                                       ' TOTAL deltay

        Dim deltazi() As Double = {deltayCorregoAlegreWGS84, deltaxCorregoAlegreWGS84, deltaySomaCorregoAlegreWGS84, deltaysigorCorregoAlegreWGS84, deltayCorregoAlegreSIRGAS2000, deltaxCorregoAlegreSIRGAS2000}
        TOTALdeltaz = deltazi(IDAT1X - 1) * IDATX                                                       ' TOTAL deltaz

        IDAT2X = IDAT2 + 1
        ' Only indices 0 to 3 assign an ellipsoid. Any other index leaves that side's semi-major
        ' axis and Achatamento at zero.
        If IDAT1 = 0 Then
            SEMIEIXOMAIOR1 = SEMIEIXOMAIORSAD69
            Achatamento1 = Achatamento1SAD69
        End If
        If IDAT2 = 0 Then
            SEMIEIXOMAIOR2 = SEMIEIXOMAIORSAD69
            Achatamento2 = Achatamento1SAD69
        End If
        If IDAT1 = 1 Then
            SEMIEIXOMAIOR1 = SEMIEIXOMAIORCorregoAlegre
            Achatamento1 = Achatamento1CorregoAlegre
        End If
        If IDAT2 = 1 Then
            SEMIEIXOMAIOR2 = SEMIEIXOMAIORCorregoAlegre
            Achatamento2 = Achatamento1CorregoAlegre
        End If
        If IDAT1 = 2 Then
            SEMIEIXOMAIOR1 = SEMIEIXOMAIORWGS84
            Achatamento1 = Achatamento1WGS84
        End If

        If IDAT2 = 2 Then
            SEMIEIXOMAIOR2 = SEMIEIXOMAIORWGS84
            Achatamento2 = Achatamento1WGS84
        End If

        If IDAT1 = 3 Then
            SEMIEIXOMAIOR1 = SEMIEIXOMAIORSIRGAS2000
            Achatamento1 = Achatamento1SIRGAS2000
        End If
        If IDAT2 = 3 Then
            SEMIEIXOMAIOR2 = SEMIEIXOMAIORSIRGAS2000
            Achatamento2 = Achatamento1SIRGAS2000
        End If


        ' Achatamento1 holds the inverse flattening, so f = 1/Achatamento1 and the polar semi-axis
        ' is b = a(1 − f). The first eccentricity is √(a² − b²)/a and the second is √(a² − b²)/b.
        Achatamento = 1 / Achatamento1
        SemiEixoPolar = SEMIEIXOMAIOR1 * (1 - Achatamento)
        Excentricidade1 = (Sqrt(SEMIEIXOMAIOR1 ^ 2 - SemiEixoPolar ^ 2) / SEMIEIXOMAIOR1)
        SegundaExcentricidade1 = (Sqrt(SEMIEIXOMAIOR1 ^ 2 - SemiEixoPolar ^ 2) / SemiEixoPolar)
        ' DeltaZ receives TOTALdeltax and DELTAX receives TOTALdeltaz. The formulas below pair
        ' DeltaZ with cos φ cos λ, DELTAY with cos φ sin λ, and DELTAX with sin φ (cos φ in DFI).
        DeltaZ = TOTALdeltax
        DELTAY = TOTALdeltay
        DELTAX = TOTALdeltaz

        Dim FI1, LAMBDA1, FI2, LAMBDA2, H2, e2achatamento, PR As Double
        FI1 = RADIANOS(LAT1)
        LAMBDA1 = RADIANOS(LON1)
        ' V is the prime vertical radius of the source ellipsoid. RV, which is V divided by 1 +
        ' e'² cos²φ, is the divisor DFI uses for the meridian direction.
        V = SEMIEIXOMAIOR1 / (1 - (Excentricidade1 ^ 2) * ((Sin(FI1)) ^ 2)) ^ 0.5
        RV = V / (1 + (SegundaExcentricidade1 ^ 2) * (Cos(FI1)) ^ 2)

        Dim Sigma, PSI2, LALM, Achatamento_de_Referencia, FI2_ELIPLS, DFI, DRAD2_PS, DELI, LAMB As Double
        ' Sigma is the change in semi-major axis. Achatamento_de_Referencia is the target
        ' flattening minus the source flattening, because LALM inverts the target's inverse
        ' flattening.
        LALM = 1 / Achatamento2
        Sigma = SEMIEIXOMAIOR2 - SEMIEIXOMAIOR1
        Achatamento_de_Referencia = LALM - Achatamento

        ' DFI is the latitude change in degrees, in abridged Molodensky form, rounded to 14
        ' decimals. It is converted back to radians with RADIANOS before being added to FI1.
        DFI = Math.Round((1 / RV) * (((SEMIEIXOMAIOR1 * Achatamento_de_Referencia + Achatamento * Sigma) * Sin(2 * FI1)) - DeltaZ * Sin(FI1) * Cos(LAMBDA1) - DELTAY * Sin(FI1) * Sin(LAMBDA1) + DELTAX * Cos(FI1)) * 180 / Math.PI, 14)
        FI2_ELIPLS = FI1 + RADIANOS(DFI)
        ' DELI is the longitude change in degrees: the horizontal shift components projected onto
        ' the parallel, whose radius is V cos φ.
        DELI = (1 / (V * Cos(FI1))) * (-DeltaZ * Sin(LAMBDA1) + DELTAY * Cos(LAMBDA1)) * 180 / Math.PI
        LAMB = LAMBDA1 + RADIANOS(DELI)
        ' PR is the height change. It combines the shift along the normal with the terms for the
        ' change in axis and flattening, and is added to the input height.
        PR = (DeltaZ * Cos(FI1) * Cos(LAMBDA1)) + (DELTAY * Cos(FI1) * Sin(LAMBDA1)) + DELTAX * Sin(FI1) - (Sigma * (SEMIEIXOMAIOR1 / V)) + (Achatamento_de_Referencia * (SemiEixoPolar / SEMIEIXOMAIOR1) * V * (Sin(FI1)) ^ 2)
        LAT2 = GRAUS(FI2_ELIPLS)
        LON2 = GRAUS(LAMB)
        ELI2 = ELI1 + PR
        LAT2GR = LAT2
        LON2GR = LON2
        ALT2 = ELI2

    End Sub
#End Region

#Region "FC/ CALCULA CONVERGÊNCIA DE MERIDIANOS E FATOR DE ESCALA PTO"
    ''' <summary>
    ''' Computes meridian convergence and point scale factor for a point given in decimal degrees.
    ''' The numeric results go to VVCM and VVFE. The argument's own sign is dropped, and the
    ''' hemisphere comes only from XXNS and XXEW.
    ''' </summary>
    Private Sub CALCULA_CONVERGENCIA_FATORDEESCALA(ByVal XXLATDEC As Double, ByVal XXLONDEC As Double, ByVal XXNS As String, ByVal XXEW As String)
        Dim XXLATDECSTR, XXLONDECSTR As Double
        Dim LAT_GRA, LAT_MIN, LAT_SEG, LAT_SEGINT, LAT_SEGDEC, LONG_GRA, LONG_MIN, LONG_SEG, LONG_SEGINT, LONG_SEGDEC As String
        Dim LAT_DG, LONG_DG As Double
        Dim MERCENT, LATMER, LONMER As Double
        Dim CENTLONG, FUSOMERC, FUSOFINAL, CLATMER, CLONMER As Integer
        Dim FATORESC, EXCENTRIC, LMO, VMO, LM, LP, LV As Double
        Dim CM, CP, CV, FORCEDIR As Double
        Dim ANGCONV As Double


        'CONVERTE CONVERGENCIA EM ANG DEC
        XXLATDECSTR = XXLATDEC
        ' Splits the value into degrees, minutes and seconds with truncation toward zero and Abs,
        ' so every part is unsigned. Seconds are formatted to five decimals, and any comma becomes
        ' a dot because Val reads only "." as a decimal point.
        LAT_GRA = Math.Abs(Fix(XXLATDECSTR))
        LAT_MIN = Math.Abs(Fix((XXLATDECSTR - Fix(XXLATDECSTR)) * 60))
        LAT_SEG = Format(Math.Abs((((XXLATDECSTR - Fix(XXLATDECSTR)) * 60) - Fix((XXLATDECSTR - Fix(XXLATDECSTR)) * 60)) * 60), "00.00000").Replace(",", ".")
        LAT_GRA = LAT_GRA
        LAT_MIN = LAT_MIN.PadLeft(2, "0")
        LAT_SEGINT = Fix(Val(LAT_SEG)).ToString.PadLeft(2, "0")
        LAT_SEGDEC = Val(LAT_SEG).ToString.Replace(",", ".")
        ' LAT_SEGDEC holds the five decimal digits of the seconds as a zero-padded integer string,
        ' so they can be appended after the whole seconds.
        LAT_SEGDEC = Fix((Val(LAT_SEGDEC) - Fix(Val(LAT_SEGINT))) * 100000).ToString.PadLeft(5, "0")

        XXLONDECSTR = XXLONDEC
        LONG_GRA = Math.Abs(Fix(XXLONDECSTR))
        LONG_MIN = Math.Abs(Fix((XXLONDECSTR - Fix(XXLONDECSTR)) * 60))
        LONG_SEG = Format(Math.Abs((((XXLONDECSTR - Fix(XXLONDECSTR)) * 60) - Fix((XXLONDECSTR - Fix(XXLONDECSTR)) * 60)) * 60), "00.00000").Replace(",", ".")
        LONG_GRA = LONG_GRA
        LONG_MIN = LONG_MIN.PadLeft(2, "0")
        LONG_SEGINT = Fix(Val(LONG_SEG)).ToString.PadLeft(2, "0")
        LONG_SEGDEC = Val(LONG_SEG).ToString.Replace(",", ".")
        LONG_SEGDEC = Fix((Val(LONG_SEGDEC) - Fix(Val(LONG_SEGINT))) * 100000).ToString.PadLeft(5, "0")

        ' Builds a packed D.MMSSsssss number. For example, 23.5 gives "23.3000000000", which Val
        ' reads as 23.3.
        LAT_DG = Val(LAT_GRA & "." & LAT_MIN & LAT_SEGINT & LAT_SEGDEC)
        LONG_DG = Val(LONG_GRA & "." & LONG_MIN & LONG_SEGINT & LONG_SEGDEC)
        ' Only "W" and "S" negate (in either case, due to Option Compare Text). Any other letter
        ' leaves the value positive.
        If XXEW = "W" Then
            LONG_DG = LONG_DG * -1
        End If
        If XXEW = "E" Then
            LONG_DG = LONG_DG
        End If
        If XXNS = "N" Then
            LAT_DG = LAT_DG
        End If
        If XXNS = "S" Then
            LAT_DG = LAT_DG * -1
        End If
        Dim SINAL_LAT, LAT_DG_1, LAT_DG_INT_INT, LAT_DG_INT_FRAC, LAT_DG_INT_FRAC_00, LAT_DG_INT_FRAC_00_INT As Double
        Dim SINAL_LONG, LONG_DG_1, LONG_DG_INT_INT, LONG_DG_INT_FRAC, LONG_DG_INT_FRAC_00, LONG_DG_INT_FRAC_00_INT As Double

        ' Unpacks D.MMSS into decimal degrees. Int gives the degrees, and the next two digits give
        ' the minutes, rounded to 6 places before Int so that values like 29.9999999 count as 30.
        ' The remainder times 100 gives the seconds. So 23.3 becomes 23 + 30/60 = 23.5.
        SINAL_LAT = Math.Sign(LAT_DG)
        LAT_DG_1 = LAT_DG * (SINAL_LAT)
        LAT_DG_INT_INT = Int(LAT_DG_1)
        LAT_DG_INT_FRAC = (LAT_DG_1 - LAT_DG_INT_INT) * 100
        LAT_DG_INT_FRAC_00 = Int(Math.Round(LAT_DG_INT_FRAC, 6))
        LAT_DG_INT_FRAC_00_INT = (LAT_DG_INT_FRAC - LAT_DG_INT_FRAC_00) * 100
        SINAL_LONG = Math.Sign(LONG_DG)
        LONG_DG_1 = LONG_DG * (SINAL_LONG)
        LONG_DG_INT_INT = Int(LONG_DG_1)
        LONG_DG_INT_FRAC = (LONG_DG_1 - LONG_DG_INT_INT) * 100
        LONG_DG_INT_FRAC_00 = Int(Math.Round(LONG_DG_INT_FRAC, 6))
        LONG_DG_INT_FRAC_00_INT = (LONG_DG_INT_FRAC - LONG_DG_INT_FRAC_00) * 100


        LATMER = (LAT_DG_INT_INT + (LAT_DG_INT_FRAC_00 / 60) + (LAT_DG_INT_FRAC_00_INT / 3600)) * SINAL_LAT

        LONMER = (LONG_DG_INT_INT + (LONG_DG_INT_FRAC_00 / 60) + (LONG_DG_INT_FRAC_00_INT / 3600)) * SINAL_LONG

        ' Int floors toward minus infinity, so −45.2 gives Int(−7.533) = −8, then −48 + 3 = −45.
        ' Central meridians fall on odd multiples of 3 degrees.
        CENTLONG = Int((LONMER / 6)) * 6 + 3

        ' For a central meridian of −45, this gives Int(−7.5) + 31 = −8 + 31 = 23.
        FUSOMERC = Int((CENTLONG / 6)) + 31

        FUSOFINAL = CENTLONG                                                        'FUSOFINAL TEM QUE SER = CENTLONG

        CLATMER = Int((FUSOFINAL / 6)) + 31

        ' Spherical approximation of the point scale factor: k = 0.9996/√(1 − (cos φ sin Δλ)²). On
        ' the central meridian Δλ = 0, so k = 0.9996 exactly.
        FATORESC = 0.9996
        EXCENTRIC = 1
        LMO = (Math.Cos(RADIANOS(LATMER)))

        VMO = FATORESC / Math.Sqrt(EXCENTRIC - (LMO * Math.Sin(RADIANOS(LONMER - FUSOFINAL))) ^ 2)

        ' Convergence is approximated as Δλ·sin φ in degrees. With φ = −23.5 and Δλ = −0.2, it
        ' comes to about +0.0798°.
        FORCEDIR = (LONMER - FUSOFINAL) * (Math.Sin(RADIANOS(LATMER)))
        Dim SINALCV As String
        If FORCEDIR < 0 Then
            SINALCV = "-"
        Else
            SINALCV = "+"
        End If

        ANGCONV = FORCEDIR

        ' CONVERTE CONVERGENCIA EM GMS
        Dim XXANGCONV As Double
        Dim XXANGCONVSTR As Double
        Dim ANGCONV_GRA, ANGCONV_MIN, ANGCONV_SEG, ANGCONV_FINAL, FATORESCALAPTO As String

        XXANGCONV = ANGCONV
        XXANGCONVSTR = XXANGCONV
        ' VVCM keeps the signed decimal value. The text form below carries the sign separately in
        ' SINALCV because its degree, minute and second parts use Abs.
        VVCM = ANGCONV
        ANGCONV_GRA = Math.Abs(Fix(XXANGCONVSTR))
        ANGCONV_MIN = Math.Abs(Fix((XXANGCONVSTR - Fix(XXANGCONVSTR)) * 60))
        ANGCONV_SEG = Format(Math.Abs((((XXANGCONVSTR - Fix(XXANGCONVSTR)) * 60) - Fix((XXANGCONVSTR - Fix(XXANGCONVSTR)) * 60)) * 60), "00.000")

        ANGCONV_FINAL = SINALCV & ANGCONV_GRA & "°" & ANGCONV_MIN & "'" & ANGCONV_SEG & """" & " "

        ' VVFE receives the numeric scale factor; the formatted string is built only locally.
        VVFE = VMO
        FATORESCALAPTO = Format(VMO, "#0.00000000")
    End Sub
#End Region

#Region "FCDECLINA +II/ PEGA VALOR DE DECLINAÇÃO MAGNÉTICA"
    ''' <summary>
    ''' Takes a URL string and returns the response body as a string. Any exception during the
    ''' download returns an empty string. A missing or non-string argument fails before the Try.
    ''' </summary>
    <LispFunction("FCDECLINA")>
    Public Function FCDECLINA(rbfArgs As ResultBuffer) As String
        Dim args As Array = rbfArgs.AsArray()
        FCDECLINA = ""
        Dim xURL As String = CType(CType(args(0), TypedValue).Value, String)
        'puxar a decl magnética
        Try
            Dim wc As New WebClient
            ' Setting ServicePointManager.SecurityProtocol affects the whole process, so later
            ' connections made through it also use only TLS 1.2.
            System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls12
            Dim sHTML As String = wc.DownloadString(xURL)
            FCDECLINA = sHTML
        Catch
            FCDECLINA = ""
        End Try
    End Function
#End Region

#Region "FIMGOLE/ GIRA IMAGEM E COPIA PARA A ÁREA DE TRANSFERÊNCIA"
    ''' <summary>
    ''' Rotates the image at the given path by angleDegrees, then saves the result as myimg.jpg in
    ''' the same folder, overwriting any earlier result. It puts the image on the clipboard and
    ''' returns the input path unchanged.
    ''' </summary>
    <LispFunction("FIMGOLE")>
    Public Function FIMGOLE(rbfArgs As ResultBuffer) As ResultBuffer
        Dim args As Array = rbfArgs.AsArray()

        Dim inputImagePath = CType(CType(args(0), TypedValue).Value, String)
        Dim angleDegrees = CType(CType(args(1), TypedValue).Value, Single)

        Dim pasta = Path.GetDirectoryName(inputImagePath)
        Dim outputImagePath = Path.Combine(pasta, "myimg.jpg") ' output path
        Dim arquivo As Image = New Bitmap(inputImagePath) ' get image


        Dim widthInc As Integer
        Dim heightInc As Integer

        ' A nonzero angle enlarges the canvas by 5 pixels in each direction; at 0 degrees the
        ' output is the same size as the source.
        If angleDegrees = 0 Then
            widthInc = 0
            heightInc = 0
        Else
            widthInc = 5
            heightInc = 5
        End If


        Dim img As New Bitmap(arquivo.Width + widthInc, arquivo.Height + heightInc) ' create new image
        img.SetResolution(arquivo.HorizontalResolution, arquivo.VerticalResolution) ' make same resolution as


        ' The pivot is the source's bottom-left corner: translate to (0, Height), rotate, then
        ' translate back. With GDI+'s downward y axis, positive angles turn clockwise. Anything
        ' rotated outside the canvas is clipped, and uncovered areas stay white.
        Using g As Graphics = Graphics.FromImage(img)
            ' paint the background
            g.Clear(System.Drawing.Color.White)

            ' set up the new image rotation point
            g.TranslateTransform(0, arquivo.Height)

            ' rotate
            g.RotateTransform(angleDegrees)

            ' move image back
            g.TranslateTransform(0, -arquivo.Height)

            g.DrawImage(arquivo, New PointF(0, 0)) ' draw image onto new background
        End Using

        img.Save(outputImagePath, ImageFormat.Jpeg) ' save the image
        ' The JPEG is read back from disk, so the clipboard gets the compressed result rather than
        ' the in-memory bitmap.
        Dim theImage1 As Image = Image.FromFile(outputImagePath)


        ' Image.FromFile keeps the file locked until disposed. Copying into a MemoryStream and
        ' disposing the file-based image releases myimg.jpg for the next call's Save. The stream
        ' stays open because an image from Image.FromStream needs its stream for its lifetime.
        Dim theMemStream1 As New MemoryStream()
        theImage1.Save(theMemStream1, System.Drawing.Imaging.ImageFormat.Jpeg)
        theImage1.Dispose()

        theMemStream1.Position = 0
        theImage1 = Image.FromStream(theMemStream1)

        ' Clipboard.SetImage works only when the calling thread is in STA mode.
        Clipboard.SetImage(theImage1)

        Dim resbuf As New ResultBuffer()
        resbuf.Add(New TypedValue(LispDataType.Text, inputImagePath))

        Return resbuf

    End Function
#End Region

#Region "FIMGIMP/ BAIXA ARQUIVO DE IMAGEM"
    ''' <summary>
    ''' Downloads the URL in the first argument to the path in the second. Errors are swallowed, and
    ''' outputImageFile is returned whether or not the download worked, so a caller has to check the
    ''' file itself.
    ''' </summary>
    <LispFunction("FIMGIMP")>
    Public Function FIMGIMP(rbfArgs As ResultBuffer) As ResultBuffer
        Dim args As Array = rbfArgs.AsArray()
        Dim inputImageFile As String = CType(CType(args(0), TypedValue).Value, String)
        Dim outputImageFile As String = CType(CType(args(1), TypedValue).Value, String)
        'puxar arq da net
        Try
            Dim Client As New WebClient
            'Download the file to disk
            Client.DownloadFile(inputImageFile, outputImageFile)

        Catch
        End Try

        Dim resbuf As New ResultBuffer()
        resbuf.Add(New TypedValue(LispDataType.Text, outputImageFile))

        Return resbuf

    End Function
#End Region

#Region "FC/ CONVERSÃO DE COORDENADAS GEOGRÁFICAS PARA UTM 2000 com GEO_RTM2.CUI"
    ''' <summary>
    ''' Expects nine arguments: datum index, latitude, longitude, four further reals, then the
    ''' north/south and east/west letters. It stores IDAT, LATGR, LONGR, NS and EW in class fields,
    ''' passes everything to CONV_GEORTM2, and returns RTMN then RTME as they stand after that call.
    ''' </summary>
    <LispFunction("FCGEORTM2")>
    Public Function FCGEORTM2(rbfArgs As ResultBuffer) As ResultBuffer
        Dim args As Array = rbfArgs.AsArray()
        IDAT = CType(CType(args(0), TypedValue).Value, Integer)
        LATGR = CType(CType(args(1), TypedValue).Value, Double)
        LONGR = CType(CType(args(2), TypedValue).Value, Double)
        Dim DLAT = CType(CType(args(3), TypedValue).Value, Double)
        Dim DLON = CType(CType(args(4), TypedValue).Value, Double)
        Dim DALT = CType(CType(args(5), TypedValue).Value, Double)
        Dim DAUX = CType(CType(args(6), TypedValue).Value, Double)
        NS = CType(CType(args(7), TypedValue).Value, String)
        EW = CType(CType(args(8), TypedValue).Value, String)

        CONV_GEORTM2(IDAT, LATGR, LONGR, DLAT, DLON, DALT, DAUX, NS, EW)

        Dim resbuf As New ResultBuffer()
        resbuf.Add(New TypedValue(LispDataType.Double, RTMN))
        resbuf.Add(New TypedValue(LispDataType.Double, RTME))

        Return resbuf

    End Function
#End Region

End Class
