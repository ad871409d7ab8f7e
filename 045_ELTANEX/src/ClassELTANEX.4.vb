' Converts coordinates for AutoCAD-style Lisp callers through shared class fields: UTM to
' geographic (CONV_UTMGEO), geographic to UTM (CONV_GEOUTM), and geographic between two datums
' (CONV_DATUM). The Lisp entry points FCGEOUTM and ELTANEX copy their arguments into fields such
' as IDAT, LATGR, LONGR, IDAT1 and LAT1GR. They then call one private routine and return the
' fields that routine wrote. Each routine selects its ellipsoid by indexing parallel lists with
' the datum number. Because every input and result lives in class fields, a call overwrites the
' values left by the previous one.
Imports System.Math
Imports Teigha.DatabaseServices
Imports Teigha.Runtime

Partial Public Class ClassELTANEX
    Implements IExtensionApplication

    ''' <summary>
    ''' Reads UTME, UTMN, IDAT and MC, and writes LATGR, LONGR and CM. MC must be set before the
    ''' call because it is read but not assigned here. The northing is taken as measured from a
    ''' 10,000,000 m false origin, and the results are negated, so latitudes come out south and
    ''' longitudes west.
    ''' </summary>
    Private Sub CONV_UTMGEO()
        Dim CMGR As Double
        Dim LA As Double
        Dim LG As Double

        Dim C As Integer

        Dim D1 As String
        Dim D2 As String
        Dim D3 As String
        Dim D4 As String
        Dim D5 As String
        Dim D6 As String
        Dim I As Integer
        Dim J As Integer
        Dim K As Integer
        Dim L As Integer
        Dim M As Integer
        Dim N As Integer

        D1 = "SAD-69"
        D2 = "Córrego Alegre"
        D3 = "WGS-84"
        D4 = "SIRGAS2000"
        D5 = "PT-DATUM 73"
        D6 = "PT-TM06/ETRS89"

        Dim DEF66Aa As Double = 6378160.0
        Dim DEF67Ab As Double = 6378388.0
        Dim DEF84Aa As Double = 6378137.0
        Dim DEF00Aa As Double = 6378137.0
        Dim DEF73Aa As Double = 6378388.0
        Dim DEF89Aa As Double = 6378137.0

        Dim DEF66If As Double = 298.25000004
        Dim DEF67If As Double = 297.00074502
        Dim DEF84If As Double = 298.257223563
        Dim DEF00If As Double = 298.257222101
        Dim DEF73If As Double = 297.0
        Dim DEF89If As Double = 298.257222101

        I = 33
        J = I + 6
        K = J + 6
        L = K + 6
        M = L + 6
        N = M + 6
        ' C - 1 equals IDAT, so IDAT must be 0 to 5 to pick one of the six ellipsoids; any other
        ' value makes the List indexer throw ArgumentOutOfRangeException.
        C = IDAT + 1

        Dim Raio_Maior_Terra As Double
        Dim Achatamento_Terra As Double
        Dim Raio_Menor_Terra As Double
        Dim Primeira_Excentricidade As Double
        Dim elevacao As Double

        Raio_Maior_Terra = New List(Of Double) From {DEF66Aa, DEF67Ab, DEF84Aa, DEF00Aa, DEF73Aa, DEF89Aa}(C - 1)
        Achatamento_Terra = New List(Of Double) From {DEF66If, DEF67If, DEF84If, DEF00If, DEF73If, DEF89If}(C - 1)

        ' Raio_Menor_Terra is the semi-minor axis b = a(1 - 1/f), Primeira_Excentricidade the first
        ' eccentricity e and Segunda_Excentricidade the second. For a = 6378137, f = 298.257223563 this gives b ≈ 6356752.314 and e ≈
        ' 0.0818192.
        Raio_Menor_Terra = Raio_Maior_Terra * (1 - 1 / Achatamento_Terra)
        Primeira_Excentricidade = (Sqrt(Raio_Maior_Terra ^ 2 - Raio_Menor_Terra ^ 2)) / Raio_Maior_Terra
        Dim Segunda_Excentricidade As Double = (Sqrt(Raio_Maior_Terra ^ 2 - Raio_Menor_Terra ^ 2)) / Raio_Menor_Terra

        ' These are the series coefficients in powers of e² for the meridian arc length. G is the
        ' arc length of one degree, hence the PI / 180 factor. H, K1, L1, M1 and N1 weight the sin
        ' 2φ to sin 10φ corrections.
        Dim A As Double = 1 + 0.75 * Primeira_Excentricidade ^ 2 + 0.703125 * Primeira_Excentricidade ^ 4 + 0.68359375 * _
        Primeira_Excentricidade ^ 6 + 0.67291259765625 * Primeira_Excentricidade ^ 8 + 0.6661834716796875 * _
        Primeira_Excentricidade ^ 10
        Dim B As Double = 0.75 * Primeira_Excentricidade ^ 2 + 0.9375 * Primeira_Excentricidade ^ 4 + 1.025390625 * Primeira_Excentricidade ^ 6 _
        + 1.07666015625 * Primeira_Excentricidade ^ 8 + 1.1103057861328125 * Primeira_Excentricidade ^ 10
        Dim C2 As Double = 0.234375 * Primeira_Excentricidade ^ 4 + 0.41015625 * Primeira_Excentricidade ^ 6 + 0.538330078125 * _
        Primeira_Excentricidade ^ 8 + 0.63446044921875 * Primeira_Excentricidade ^ 10
        Dim D As Double = 0.068359375 * Primeira_Excentricidade ^ 6 + 0.15380859375 * Primeira_Excentricidade ^ 8 + 0.23792266845703125 * _
        Primeira_Excentricidade ^ 10
        Dim E As Double = 0.01922607421875 * Primeira_Excentricidade ^ 8 + 0.0528717041015625 * Primeira_Excentricidade ^ 10
        Dim F1 As Double = 0.00487518310546875 * Primeira_Excentricidade ^ 10
        Dim G As Double = A * Raio_Maior_Terra * (1 - Primeira_Excentricidade ^ 2) * PI / 180
        Dim H As Double = B * Raio_Maior_Terra * (1 - Primeira_Excentricidade ^ 2) / 2
        Dim K1 As Double = C2 * Raio_Maior_Terra * (1 - Primeira_Excentricidade ^ 2) / 4
        Dim L1 As Double = D * Raio_Maior_Terra * (1 - Primeira_Excentricidade ^ 2) / 6
        Dim M1 As Double = E * Raio_Maior_Terra * (1 - Primeira_Excentricidade ^ 2) / 8
        Dim N1 As Double = F1 * Raio_Maior_Terra * (1 - Primeira_Excentricidade ^ 2) / 10

        ' X is the distance from the 500000 m false easting, and P expresses it in millions of
        ' metres. The large powers of ten in the T and V terms cancel that scaling; for example,
        ' UTME = 400000 gives X = 100000 and P = 0.1.
        Dim X As Double = Abs(500000 - UTME)
        Dim P As Double = 0.000001 * X
        Dim YY As Double = 10000000 - UTMN

        ' First footpoint-latitude guess in degrees: the arc length unscaled by 0.9996, divided by
        ' the arc length per degree.
        Dim MF1 As Double = YY / 0.9996 * 1 / G
        Dim Latitude(6) As Double

        ' Fixed-point iteration for the footpoint latitude: each line feeds the previous estimate
        ' into the sine terms. Only Latitude(6), the seventh pass, is used afterwards.
        Latitude(0) = (YY / 0.9996 + H * Sin(2 * RADIANOS(MF1)) - K1 * Sin(4 * RADIANOS(MF1)) _
        + L1 * Sin(6 * RADIANOS(MF1)) - M1 * Sin(8 * RADIANOS(MF1)) + N1 * Sin(10 * RADIANOS(MF1))) / G

        Latitude(1) = (YY / 0.9996 + H * Sin(2 * RADIANOS(Latitude(0))) - K1 * Sin(4 * RADIANOS(Latitude(0))) + L1 * Sin(6 * RADIANOS(Latitude(0))) _
        - M1 * Sin(8 * RADIANOS(Latitude(0))) + N1 * Sin(10 * RADIANOS(Latitude(0)))) / G

        Latitude(2) = (YY / 0.9996 + H * Sin(2 * RADIANOS(Latitude(1))) - K1 * Sin(4 * RADIANOS(Latitude(1))) + L1 * Sin(6 * RADIANOS(Latitude(1))) _
        - M1 * Sin(8 * RADIANOS(Latitude(1))) + N1 * Sin(10 * RADIANOS(Latitude(1)))) / G

        Latitude(3) = (YY / 0.9996 + H * Sin(2 * RADIANOS(Latitude(2))) - K1 * Sin(4 * RADIANOS(Latitude(2))) + L1 * Sin(6 * RADIANOS(Latitude(2))) _
        - M1 * Sin(8 * RADIANOS(Latitude(2))) + N1 * Sin(10 * RADIANOS(Latitude(2)))) / G

        Latitude(4) = (YY / 0.9996 + H * Sin(2 * RADIANOS(Latitude(3))) - K1 * Sin(4 * RADIANOS(Latitude(3))) + L1 * Sin(6 * RADIANOS(Latitude(3))) _
        - M1 * Sin(8 * RADIANOS(Latitude(3))) + N1 * Sin(10 * RADIANOS(Latitude(3)))) / G

        Latitude(5) = (YY / 0.9996 + H * Sin(2 * RADIANOS(Latitude(4))) - K1 * Sin(4 * RADIANOS(Latitude(4))) + L1 * Sin(6 * RADIANOS(Latitude(4))) _
        - M1 * Sin(8 * RADIANOS(Latitude(4))) + N1 * Sin(10 * RADIANOS(Latitude(4)))) / G

        Latitude(6) = (YY / 0.9996 + H * Sin(2 * RADIANOS(Latitude(5))) - K1 * Sin(4 * RADIANOS(Latitude(5))) + L1 * Sin(6 * RADIANOS(Latitude(5))) _
        - M1 * Sin(8 * RADIANOS(Latitude(5))) + N1 * Sin(10 * RADIANOS(Latitude(5)))) / G

        ' elevacao holds the prime-vertical radius a / sqrt(1 - e² sin² φ) at the footpoint
        ' latitude. It is not a height.
        elevacao = Raio_Maior_Terra / Sqrt(1 - Primeira_Excentricidade ^ 2 * Sin(RADIANOS(Latitude(6))) ^ 2)
        ' d1seg is one arc-second in degrees, and E1g is its sine. Dividing by E1g turns the
        ' radian-based terms into arc-seconds.
        Dim d1seg As Double = 0.0002777777777777778
        Dim E1g As Double = Sin(RADIANOS(d1seg))
        Dim LA1 As Double = Latitude(6) * PI / 180

        ' T1, T3 and T5 are the latitude-correction coefficients. The factors 1.0008…, 1.0016… and
        ' 1.0024… are 1 / 0.9996 raised to the powers 2, 4 and 6, which undo the scale factor. The
        ' 10^12, 10^24 and 10^36 factors offset P², P⁴ and P⁶.
        Dim T1 As Double = (Tan(LA1) / (2 * elevacao ^ 2 * E1g)) * (1 + Segunda_Excentricidade ^ 2 * Cos(LA1) ^ 2) * 1.000800480256128 * 10 ^ 12
        Dim T2 As Double = T1 * P ^ 2

        Dim T3 As Double = (Tan(LA1) / (24 * elevacao ^ 4 * E1g)) * (5 + (3 * Tan(LA1) ^ 2) + 6 * Segunda_Excentricidade ^ 2 * Cos(LA1) ^ 2 - 6 * Segunda_Excentricidade ^ 2 * Sin(LA1) ^ 2 _
             - 3 * Segunda_Excentricidade ^ 4 * Cos(LA1) ^ 4 - 9 * Segunda_Excentricidade ^ 4 * Cos(LA1) ^ 2 * _
             Sin(LA1) ^ 2) * 1.0016016012808964 * 10 ^ 24

        Dim T4 As Double = T3 * P ^ 4

        Dim T5 As Double = (Tan(LA1) / (720 * elevacao ^ 6 * E1g)) * (61 + (90 * Tan(LA1) ^ 2) + (45 * Tan(LA1) ^ 4) + (107 * Segunda_Excentricidade ^ 2 * Cos(LA1) ^ 2) _
        - (162 * Segunda_Excentricidade ^ 2 * Sin(LA1) ^ 2) - (45 * Segunda_Excentricidade ^ 2 * Tan(LA1) ^ 2 * Sin(LA1) ^ 2)) * 1.0024033635872278 * 10 ^ 36

        Dim T6 As Double = T5 * P ^ 6

        ' T7, T9 and T11 multiply P, P³ and P⁵ to give U1, the longitude offset from the central
        ' meridian in arc-seconds, with alternating signs.
        Dim T7 As Double = 1 / Cos(LA1) / (elevacao * E1g) * 1000400.1600640255
        Dim T8 As Double = T7 * P

        Dim T9 As Double = (1 / (Cos(LA1) * 6 * elevacao ^ 3 * E1g)) * (1 + (2 * Tan(LA1) ^ 2) + (Segunda_Excentricidade ^ 2 * Cos(LA1) ^ 2)) * 1.001200960640384E+18
        Dim T10 As Double = T9 * P ^ 3

        Dim T11 As Double = (1 / (Cos(LA1) * 120 * elevacao ^ 5 * E1g)) * (5 + (28 * Tan(LA1) ^ 2) + (24 * Tan(LA1) ^ 4) + (6 * Segunda_Excentricidade ^ 2 * Cos(LA1) ^ 2) _
        + (8 * Segunda_Excentricidade ^ 2 * Sin(LA1) ^ 2)) * 1.0020024022417931E+30
        Dim T12 As Double = T11 * P ^ 5
        Dim U1 As Double = T8 - T10 + T12

        ' The V terms are the grid-convergence series in arc-seconds at the footpoint latitude.
        ' Each divides by the matching power of 0.9996 and carries 10^6 per power of P.
        Dim V1 As Double = Tan(LA1) / elevacao / E1g * 10 ^ 6 / 0.9996
        Dim V2 As Double = V1 * P
        Dim V3 As Double = (Tan(LA1) / (3 * elevacao ^ 3 * E1g)) * (1 + Tan(LA1) ^ 2 - Segunda_Excentricidade ^ 2 * Cos(LA1) ^ 2 _
        - 2 * Segunda_Excentricidade ^ 4 * Cos(LA1) ^ 4) * 10 ^ 18 / 0.9988004799360002
        Dim V4 As Double = V3 * P ^ 3

        Dim V5 As Double = Tan(LA1) / 15 / elevacao ^ 5 / E1g * (2 + (5 * Tan(LA1) ^ 2) + (3 * Tan(LA1) ^ 4)) * 10 ^ 30 / 0.9980015993601282
        Dim V6 As Double = V5 * P ^ 5

        Dim W8 As Double

        ' Convergence changes sign with the side of the central meridian: east of 500000 it is
        ' negated.
        If UTME > 500000 Then
            W8 = (V2 - V4 + V6) / 3600 * -1
        Else
            W8 = (V2 - V4 + V6) / 3600
        End If

        ' Subtracts the latitude correction, converted from seconds to degrees, from the footpoint
        ' latitude. The result is passed through DEGGMS and negated, which makes every latitude
        ' south.
        LA = DEGGMS(Latitude(6) - T2 / 3600 + T4 / 3600 - T6 / 3600) * -1

        ' Val parses GMSDEG's result back into the Double field LATGR.
        LATGR = Val(GMSDEG(LA))

        ' East of the false easting the offset is subtracted from MC, and west of it the offset is
        ' added. Negating then yields a west longitude.
        If UTME > 500000 Then
            LG = DEGGMS(MC - U1 / 3600) * -1
        Else
            LG = DEGGMS(MC + U1 / 3600) * -1
        End If

        LONGR = Val(GMSDEG(LG))

        ' DEGGMS is applied to the magnitude of W8 and the sign is restored afterwards, so a
        ' negative convergence keeps its sign, and W8 = 0 gives 0.
        CMGR = Math.Sign(W8) * DEGGMS(Math.Sign(W8) * W8)
        CM = CMGR

    End Sub

    ''' <summary>
    ''' Lisp entry: expects (datum index, latitude, longitude) as the first three arguments and
    ''' returns (UTMN UTME MC CM). A missing argument or a non-numeric value throws at the cast.
    ''' </summary>
    <LispFunction("FCGEOUTM")>
    Public Function FCGEOUTM(ByVal rbfArgs As ResultBuffer) As ResultBuffer
        Dim args As Array = rbfArgs.AsArray()

        IDAT = CInt(CType(args.GetValue(0), TypedValue).Value)
        LATGR = CDbl(CType(args.GetValue(1), TypedValue).Value)
        LONGR = CDbl(CType(args.GetValue(2), TypedValue).Value)

        Call CONV_GEOUTM()

        Return New ResultBuffer(New TypedValue(LispDataType.Double, UTMN),
                                New TypedValue(LispDataType.Double, UTME),
                                New TypedValue(LispDataType.Double, MC),
                                New TypedValue(LispDataType.Double, CM))
    End Function

    ''' <summary>
    ''' Reads IDAT, LATGR and LONGR, and writes UTMN, UTME, MC and CM. The ellipsoid setup matches
    ''' CONV_UTMGEO, so an IDAT outside 0 to 5 throws here as well.
    ''' </summary>
    Private Sub CONV_GEOUTM()

        Dim CMGR As Double

        Dim C As Integer

        Dim D1 As String
        Dim D2 As String
        Dim D3 As String
        Dim D4 As String
        Dim D5 As String
        Dim D6 As String

        D1 = "SAD-69"
        D2 = "Córrego Alegre"
        D3 = "WGS-84"
        D4 = "SIRGAS2000"
        D5 = "PT-DATUM 73"
        D6 = "PT-TM06/ETRS89"

        Dim DEF66Aa As Double = 6378160.0
        Dim DEF67Ab As Double = 6378388.0
        Dim DEF84Aa As Double = 6378137.0
        Dim DEF00Aa As Double = 6378137.0
        Dim DEF73Aa As Double = 6378388.0
        Dim DEF89Aa As Double = 6378137.0

        Dim DEF66If As Double = 298.25000004
        Dim DEF67If As Double = 297.00074502
        Dim DEF84If As Double = 298.257223563
        Dim DEF00If As Double = 298.257222101
        Dim DEF73If As Double = 297.0
        Dim DEF89If As Double = 298.257222101

        C = IDAT + 1

        Dim Raio_Maior_Terra As Double
        Dim Achatamento_Terra As Double
        Dim Raio_Menor_Terra As Double
        Dim Primeira_Excentricidade As Double

        Raio_Maior_Terra = New List(Of Double) From {DEF66Aa, DEF67Ab, DEF84Aa, DEF00Aa, DEF73Aa, DEF89Aa}(C - 1)
        Achatamento_Terra = New List(Of Double) From {DEF66If, DEF67If, DEF84If, DEF00If, DEF73If, DEF89If}(C - 1)

        Raio_Menor_Terra = Raio_Maior_Terra * (1 - 1 / Achatamento_Terra)
        Primeira_Excentricidade = (Sqrt(Raio_Maior_Terra ^ 2 - Raio_Menor_Terra ^ 2)) / Raio_Maior_Terra
        Dim Segunda_Excentricidade As Double = (Sqrt(Raio_Maior_Terra ^ 2 - Raio_Menor_Terra ^ 2)) / Raio_Menor_Terra
        ' The sign of the latitude is dropped for the series and used again only to choose the
        ' northing origin.
        Dim Temp As Double = Abs(LATGR)
        Dim La1 As Double = RADIANOS(Temp)

        ' These fractions are the same meridian-arc coefficients written as decimals in
        ' CONV_UTMGEO; for example, 639 / 131072 equals 0.00487518310546875.
        Dim F As Double = 1 + 3 / 4 * Primeira_Excentricidade ^ 2 + 45 / 64 * Primeira_Excentricidade ^ 4 + 175 / 256 * _
        Primeira_Excentricidade ^ 6 + 11025 / 16384 * Primeira_Excentricidade ^ 8 + 43659 / 65536 * Primeira_Excentricidade ^ 10

        Dim G As Double = 3 / 4 * Primeira_Excentricidade ^ 2 + 15 / 16 * Primeira_Excentricidade ^ 4 + 525 / 512 * _
        Primeira_Excentricidade ^ 6 + 2205 / 2048 * Primeira_Excentricidade ^ 8 + 72765 / 65536 * Primeira_Excentricidade ^ 10
        Dim H As Double = 15 / 64 * Primeira_Excentricidade ^ 4 + 105 / 256 * Primeira_Excentricidade ^ 6 + 2205 / 4096 * _
        Primeira_Excentricidade ^ 8 + 10395 / 16384 * Primeira_Excentricidade ^ 10
        Dim I1 As Double = 35 / 512 * Primeira_Excentricidade ^ 6 + 315 / 2048 * Primeira_Excentricidade ^ 8 + 31185 / 131072 * _
        Primeira_Excentricidade ^ 10
        Dim J1 As Double = 315 / 16384 * Primeira_Excentricidade ^ 8 + 3465 / 65536 * Primeira_Excentricidade ^ 10
        Dim K1 As Double = 639 / 131072 * Primeira_Excentricidade ^ 10

        ' S1 is the meridian arc length from the equator, a(1 - e²) times the sine series in
        ' radians. S2 scales it by the 0.9996 central scale factor.
        Dim R1 As Double = Raio_Maior_Terra * (1 - Primeira_Excentricidade ^ 2)

        Dim S1 As Double = R1 * (F * La1 - G / 2 * Sin(2 * La1) + H / 4 * Sin(4 * La1) - I1 / 6 * Sin(6 * La1) + _
                     J1 / 8 * Sin(8 * La1) - K1 / 10 * Sin(10 * La1))
        Dim S2 As Double = 0.9996 * S1

        ' The sign of LONGR is discarded, so 45.5 and -45.5 give the same zone. The central
        ' meridian is the middle of the 6° band: LON = 45.5 gives Truncate(7.58) = 7, then 7 × 6 +
        ' 3 = 45, and LON = 44.9 also gives 45.
        Dim LON As Double = Math.Abs(LONGR)
        Dim lng0 As Integer = CInt(Math.Truncate(Math.Abs(LON) / 6) * 6 + 3)
        MC = lng0
        ' Deltag is the offset from the central meridian in arc-seconds, and Deltaa is that offset
        ' in units of 10,000 arc-seconds. For example, 45.5 - 45 gives 1800 and 0.18.
        Dim Deltag As Double = (LON - MC) * 3600
        Dim Deltaa As Double = Deltag * 0.0001
        Dim N1 As Double = Raio_Maior_Terra / Sqrt(1 - Primeira_Excentricidade ^ 2 * Sin(La1) ^ 2)
        Dim d1seg As Double = GMSDEG(0.0001)
        Dim E1g As Double = Sin(RADIANOS(d1seg))

        ' 99960000 is 0.9996 × 10^8, which cancels the two factors of 10^4 in Deltaa². The later
        ' 10^16, 10^24, 10^12 and 10^20 factors likewise match their powers of Deltaa.
        Dim T3 As Double = N1 * Sin(La1) * Cos(La1) * E1g ^ 2 / 2 * 99960000.0

        Dim Deltax3 As Double = T3 * (Deltaa ^ 2)

        Dim T4 As Double = (E1g ^ 4 * N1 * Sin(La1) * Cos(La1) ^ 3 / 24) * ((5 - Tan(La1) ^ 2) + (9 * Segunda_Excentricidade ^ 2 * Cos(La1) ^ 2) _
            + (4 * Segunda_Excentricidade ^ 4 * Cos(La1) ^ 4)) * 0.9996 * (10 ^ 16)

        Dim Deltax4 As Double = T4 * Deltaa ^ 4

        Dim T5 As Double = (E1g ^ 6 * N1 * Sin(La1) * Cos(La1) ^ 5 / 720) * (61 - (58 * Tan(La1) ^ 2) + Tan(La1) ^ 4 + (270 * Segunda_Excentricidade ^ 2 * Cos(La1) ^ 2) _
            - (330 * Segunda_Excentricidade ^ 2 * Sin(La1) ^ 2)) * 0.9996 * (10 ^ 24)

        Dim Deltax5 As Double = T5 * Deltaa ^ 6

        ' A negative latitude measures the northing down from 10,000,000 m. A latitude of zero or
        ' above uses the arc directly.
        If LATGR < 0 Then
            UTMN = 10 ^ 7 - (S2 + Deltax3 + Deltax4 + Deltax5)
        Else
            UTMN = S2 + Deltax3 + Deltax4 + Deltax5
        End If

        Dim T6 As Double = N1 * Cos(La1) * E1g * 0.9996 * (10 ^ 4)
        Dim Deltax6 As Double = T6 * Deltaa

        Dim T7 As Double = (E1g ^ 3 * N1 * Cos(La1) ^ 3 / 6) * (1 - Tan(La1) ^ 2 + Segunda_Excentricidade ^ 2 * Cos(La1) ^ 2) * 0.9996 * (10 ^ 12)
        Dim Deltax7 As Double = T7 * Deltaa ^ 3

        Dim T8 As Double = (E1g ^ 5 * N1 * Cos(La1) ^ 5 / 120) * (5 - (18 * Tan(La1) ^ 2) + Tan(La1) ^ 4 + (14 * Segunda_Excentricidade ^ 2 * Cos(La1) ^ 2) _
            - (58 * Segunda_Excentricidade ^ 2 * Sin(La1) ^ 2)) * 0.9996 * (10 ^ 20)

        Dim Deltax8 As Double = T8 * Deltaa ^ 5

        ' The easting is reduced when the magnitude of LON exceeds MC, so positions farther from
        ' the equator-side origin in longitude magnitude fall below 500000 m.
        UTME = 500000 - (Deltax6 + Deltax7 + Deltax8)

        ' Convergence series in arc-seconds. Its sign follows Deltaa, so it is positive when the
        ' magnitude of LON exceeds MC, and W8 converts it to degrees.
        Dim T9 As Double = Sin(La1) * 10000
        Dim Deltax9 As Double = T9 * Deltaa

        Dim T10 As Double = (E1g ^ 2 * Sin(La1) * Cos(La1) ^ 2 / 3) * (1 + 3 * Segunda_Excentricidade ^ 2 * Cos(La1) ^ 2 _
        + 2 * Segunda_Excentricidade ^ 4 * Cos(La1) ^ 4) * 1 * (10 ^ 12)

        Dim Deltax10 As Double = T10 * Deltaa ^ 3

        Dim T11 As Double = (E1g ^ 4 * Sin(La1) * Cos(La1) ^ 4 / 15) * (2 - (Tan(La1) ^ 2)) * 1 * (10 ^ 20)

        Dim Deltax11 As Double = T11 * Deltaa ^ 5

        Dim W8 As Double = (Deltax9 + Deltax10 + Deltax11) / 3600

        CMGR = Math.Sign(W8) * DEGGMS(Math.Sign(W8) * W8)
        CM = CMGR

    End Sub

    ''' <summary>
    ''' Lisp entry registered as ELTANEX: expects (source datum, target datum, latitude, longitude,
    ''' height) and returns (latitude height-adjusted longitude height) as computed by CONV_DATUM.
    ''' </summary>
    <LispFunction("ELTANEX")>
    Public Function FCADTUM(ByVal rbfArgs As ResultBuffer) As ResultBuffer
        Dim args As Array = rbfArgs.AsArray()

        IDAT1 = CInt(CType(args.GetValue(0), TypedValue).Value)
        IDAT2 = CInt(CType(args.GetValue(1), TypedValue).Value)
        LAT1GR = CDbl(CType(args.GetValue(2), TypedValue).Value)
        LON1GR = CDbl(CType(args.GetValue(3), TypedValue).Value)
        ALT1 = CDbl(CType(args.GetValue(4), TypedValue).Value)

        Call CONV_DATUM()
        Return New ResultBuffer(New TypedValue(LispDataType.Double, LAT2GR),
                                New TypedValue(LispDataType.Double, LON2GR),
                                New TypedValue(LispDataType.Double, ALT2))
    End Function

    ''' <summary>
    ''' Shifts a geographic position between datums 0 to 3 with the abridged Molodensky formulas,
    ''' from LAT1GR, LON1GR and ALT1 into LAT2GR, LON2GR and ALT2. Only the ellipsoid differences
    ''' and three translations are used; input height does not enter the shifts.
    ''' </summary>
    Private Sub CONV_DATUM()
        Dim LA As Double
        Dim LO As Double
        Dim AL As Double

        Dim D1 As String
        Dim D2 As String
        Dim D3 As String
        Dim D4 As String

        D1 = "SAD-69"
        D2 = "Córrego Alegre"
        D3 = "WGS-84"
        D4 = "SIRGAS2000"

        Dim DEF66Aa As Double = 6378160.0
        Dim DEF67Ab As Double = 6378388.0
        Dim DEF84Aa As Double = 6378137.0
        Dim DEF00Aa As Double = 6378137.0

        Dim DEF66If As Double = 298.25000004
        Dim DEF67If As Double = 297.00074502
        Dim DEF84If As Double = 298.257223563
        Dim DEF00If As Double = 298.257222101

        'Parametros para transformacao de D1 para D2
        'D1->D2

        Dim ExentricidadeSAD69 As Double
        Dim AchatamentoSAD69 As Double

        Dim ExentricidadeWGS84 As Double
        Dim AchatamentoWGS84 As Double

        Dim F_A As Double
        Dim F_B As Double

        Dim DX As Double
        Dim DY As Double
        Dim DZ As Double

        Dim TX_D1A_D2 As Double
        Dim TY_D1A_D2 As Double
        Dim TZ_D1A_D2 As Double
        Dim TX_D1B_D2 As Double
        Dim TY_D1B_D2 As Double
        Dim TZ_D1B_D2 As Double

        TX_D1A_D2 = 138.7
        TY_D1A_D2 = -(66.87)
        TZ_D1A_D2 = -TX_D1A_D2 + TY_D1A_D2
        TX_D1B_D2 = -67.348
        TY_D1B_D2 = -206.048
        TZ_D1B_D2 = 0

        'FIM

        'Parametros para transformacao de D1 para D3
        'D1->D3

        Dim TX_D1A_D3 As Double
        Dim TY_D1A_D3 As Double
        Dim TZ_D1A_D3 As Double
        Dim TX_D1B_D3 As Double
        Dim TY_D1B_D3 As Double
        Dim TZ_D1B_D3 As Double

        TX_D1A_D3 = -164.4
        TY_D1A_D3 = 4.37
        TZ_D1A_D3 = -TX_D1A_D3 + TY_D1A_D3
        TX_D1B_D3 = 3.879
        TY_D1B_D3 = 168.279
        TZ_D1B_D3 = 0

        'FIM
        'Parametros para transformacao de D1 para D4
        'D1->D4

        Dim TX_D1A_D4 As Double
        Dim TY_D1A_D4 As Double
        Dim TZ_D1A_D4 As Double
        Dim TX_D1B_D4 As Double
        Dim TY_D1B_D4 As Double
        Dim TZ_D1B_D4 As Double

        TX_D1A_D4 = -34.4
        TY_D1A_D4 = -38.52
        TZ_D1A_D4 = -TX_D1A_D4 + TY_D1A_D4
        TX_D1B_D4 = -38.223
        TY_D1B_D4 = -3.823
        TZ_D1B_D4 = 0

        'FIM

        Dim SGN1 As Integer
        Dim SGN2 As Integer
        Dim SGN3 As Integer
        Dim SGN4 As Integer
        Dim SGN5 As Integer
        Dim SGN6 As Integer
        Dim SGNMAX As Integer
        Dim SGNMIN As Integer
        Dim SGN As List(Of Integer)

        Dim TR As Integer
        Dim IR As Integer
        Dim TTR As Double
        Dim TX As Double
        Dim TY As Double
        Dim TZ As Double
        Dim C1 As Integer

        ' Each SGN flag marks one datum pair and the direction of travel, giving +1 for the listed
        ' order, -1 for the reverse, and 0 otherwise. For distinct indices in 0 to 3, exactly one
        ' flag is non-zero.
        If IDAT1 = 0 And IDAT2 = 1 Then
            SGN1 = 1
        ElseIf IDAT1 = 1 And IDAT2 = 0 Then
            SGN1 = -1
        Else
            SGN1 = 0
        End If

        If IDAT1 = 0 And IDAT2 = 2 Then
            SGN2 = 1
        ElseIf IDAT1 = 2 And IDAT2 = 0 Then
            SGN2 = -1
        Else
            SGN2 = 0
        End If

        If IDAT1 = 1 And IDAT2 = 2 Then
            SGN3 = 1
        ElseIf IDAT1 = 2 And IDAT2 = 1 Then
            SGN3 = -1
        Else
            SGN3 = 0
        End If

        If IDAT1 = 0 And IDAT2 = 3 Then
            SGN4 = 1
        ElseIf IDAT1 = 3 And IDAT2 = 0 Then
            SGN4 = -1
        Else
            SGN4 = 0
        End If

        If IDAT1 = 1 And IDAT2 = 3 Then
            SGN5 = 1
        ElseIf IDAT1 = 3 And IDAT2 = 1 Then
            SGN5 = -1
        Else
            SGN5 = 0
        End If

        ' Both directions of the pair 2 and 3 set SGN6 to +1.
        If IDAT1 = 3 And IDAT2 = 2 Then
            SGN6 = 1
        ElseIf IDAT1 = 2 And IDAT2 = 3 Then
            SGN6 = 1
        Else
            SGN6 = 0
        End If

        ' The maximum and minimum pick out the single non-zero flag, whether it is +1 or -1. If
        ' the indices are equal or outside 0 to 3, both stay 0.
        SGNMAX = SGN1

        If SGN2 > SGNMAX Then
            SGNMAX = SGN2
        End If

        If SGN3 > SGNMAX Then
            SGNMAX = SGN3
        End If

        If SGN4 > SGNMAX Then
            SGNMAX = SGN4
        End If

        If SGN5 > SGNMAX Then
            SGNMAX = SGN5
        End If

        If SGN6 > SGNMAX Then
            SGNMAX = SGN6
        End If

        SGNMIN = SGN1

        If SGN2 < SGNMIN Then
            SGNMIN = SGN2
        End If

        If SGN3 < SGNMIN Then
            SGNMIN = SGN3
        End If

        If SGN4 < SGNMIN Then
            SGNMIN = SGN4
        End If

        If SGN5 < SGNMIN Then
            SGNMIN = SGN5
        End If

        If SGN6 < SGNMIN Then
            SGNMIN = SGN6
        End If

        SGN = New List(Of Integer) From {SGN1, SGN2, SGN3, SGN4, SGN5, SGN6}

        ' TR becomes the direction sign (+1, -1 or 0), and it later multiplies the translation so
        ' that a reverse trip negates it.
        If SGNMAX <> 0 Then
            TR = SGNMAX
        Else
            TR = SGNMIN
        End If

        ' IR is the 1-based position of the active pair. When TR is 0, IndexOf finds the first
        ' zero, so IR = 1, but the zero TR still forces a zero shift.
        IR = (SGN.IndexOf(TR)) + 1

        ' Each list acts as one axis column: element IR - 1 of the first list is the X shift for
        ' pair IR, the second list gives Y, and the third gives Z. For example, IDAT1 = 2 and
        ' IDAT2 = 1 give TR = -1 and IR = 3. That yields TX = 205.57, TY = -168.77 and TZ = 4.12,
        ' and pair 6 shifts by zero on every axis.
        TTR = New List(Of Double) From {TX_D1A_D2, TY_D1A_D2, TZ_D1A_D2, TX_D1B_D2, TY_D1B_D2, TZ_D1B_D2}(IR - 1) * TR
        TX = TTR

        TTR = New List(Of Double) From {TX_D1A_D3, TY_D1A_D3, TZ_D1A_D3, TX_D1B_D3, TY_D1B_D3, TZ_D1B_D3}(IR - 1) * TR
        TY = TTR

        TTR = New List(Of Double) From {TX_D1A_D4, TY_D1A_D4, TZ_D1A_D4, TX_D1B_D4, TY_D1B_D4, TZ_D1B_D4}(IR - 1) * TR
        TZ = TTR

        C1 = IDAT1 + 1
        Dim C2 As Integer = IDAT2 + 1

        'C1 e C2
        Dim F As Double
        Dim F1 As Double

        ' ExentricidadeSAD69 and AchatamentoSAD69 receive the source semi-major axis and inverse
        ' flattening, while F_A and F_B receive the target ones. Indices outside 0 to 3 leave them
        ' at zero.
        If IDAT1 = 0 Then
            ExentricidadeSAD69 = DEF66Aa
            AchatamentoSAD69 = DEF66If
        End If

        If IDAT2 = 0 Then
            F_A = DEF66Aa
            F_B = DEF66If
        End If

        If IDAT1 = 1 Then
            ExentricidadeSAD69 = DEF67Ab
            AchatamentoSAD69 = DEF67If
        End If

        If IDAT2 = 1 Then
            F_A = DEF67Ab
            F_B = DEF67If
        End If

        If IDAT1 = 2 Then
            ExentricidadeSAD69 = DEF84Aa
            AchatamentoSAD69 = DEF84If
        End If

        If IDAT2 = 2 Then
            F_A = DEF84Aa
            F_B = DEF84If
        End If

        If IDAT1 = 3 Then
            ExentricidadeSAD69 = DEF00Aa
            AchatamentoSAD69 = DEF00If
        End If

        If IDAT2 = 3 Then
            F_A = DEF00Aa
            F_B = DEF00If
        End If

        ' F is the source flattening and F1 its semi-minor axis. ExentricidadeWGS84 and
        ' AchatamentoWGS84 then hold the source first and second eccentricities, not any WGS-84
        ' values.
        F = 1 / AchatamentoSAD69
        F1 = ExentricidadeSAD69 * (1 - F)

        ExentricidadeWGS84 = Sqrt(ExentricidadeSAD69 ^ 2 - F1 ^ 2) / ExentricidadeSAD69
        AchatamentoWGS84 = Sqrt(ExentricidadeSAD69 ^ 2 - F1 ^ 2) / F1

        DX = TX
        DY = TY
        DZ = TZ

        Dim La1 As Double
        Dim Lo1 As Double
        Dim La1Rad As Double
        Dim Lo1Rad As Double

        La1 = LAT1GR
        Lo1 = LON1GR

        La1Rad = RADIANOS(La1)
        Lo1Rad = RADIANOS(Lo1)

        Dim N1 As Double
        Dim E1 As Double

        ' N1 is the prime-vertical radius of the source ellipsoid at the input latitude, and E1
        ' the meridian radius, computed as N / (1 + e'² cos² φ).
        N1 = ExentricidadeSAD69 / ((1 - ExentricidadeWGS84 ^ 2 * Sin(La1Rad) ^ 2) ^ 0.5)
        E1 = N1 / (1 + AchatamentoWGS84 ^ 2 * Cos(La1Rad) ^ 2)

        Dim D_F As Double
        Dim D_A As Double
        Dim DeltaLa As Double
        Dim DAlt As Double

        ' D_F is the target flattening minus the source flattening, and D_A is the target
        ' semi-major axis minus the source one. With identical datums both are zero and the
        ' position is returned unchanged.
        D_F = 1 / F_B - 1 / AchatamentoSAD69
        D_A = F_A - ExentricidadeSAD69
        ' Latitude shift in degrees: the translation and ellipsoid terms are divided by the
        ' meridian radius, converted from radians, and rounded to 14 decimals.
        DeltaLa = Round((1 / E1) * ((ExentricidadeSAD69 * D_F + F * D_A) * Sin(2 * La1Rad) - DX * Sin(La1Rad) * Cos(Lo1Rad) - DY * Sin(La1Rad) * Sin(Lo1Rad) _
        + DZ * Cos(La1Rad)) * 180 / PI, 14)

        Dim MLat As Double

        MLat = La1Rad + RADIANOS(DeltaLa)

        Dim D_Lo As Double
        Dim MLongRad As Double

        ' Longitude shift in degrees: only the X and Y translations act, scaled by the radius of
        ' the parallel, N1 cos φ.
        D_Lo = (1 / (N1 * Cos(La1Rad))) * (-DX * Sin(Lo1Rad) + DY * Cos(Lo1Rad)) * 180 / PI
        MLongRad = Lo1Rad + RADIANOS(D_Lo)

        ' Height shift: the translation projected on the ellipsoid normal, corrected for the
        ' change in axis and flattening, where F1 / ExentricidadeSAD69 is b / a.
        DAlt = DX * Cos(La1Rad) * Cos(Lo1Rad) + DY * Cos(La1Rad) * Sin(Lo1Rad) + DZ * Sin(La1Rad) - D_A * (ExentricidadeSAD69 / N1) _
        + D_F * (F1 / ExentricidadeSAD69) * N1 * Sin(La1Rad) ^ 2

        Dim LA_R As Double
        Dim OM_R As Double

        LA_R = GRAUS(MLat)
        OM_R = GRAUS(MLongRad)

        LA = LA_R
        LO = OM_R
        ' The height shift is added to the input ALT1, while latitude and longitude are already
        ' absolute after conversion back to degrees.
        AL = ALT1 + DAlt

        LAT2GR = LA
        LON2GR = LO
        ALT2 = AL
    End Sub

End Class
