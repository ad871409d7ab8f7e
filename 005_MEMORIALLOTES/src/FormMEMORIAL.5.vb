' Computes two geodetic results on shared form state and writes each as text. CALCULA_FATOR_ESCALA
' inverts the UTM coordinates held in VUTMX and VUTMY to a latitude and a longitude difference,
' then evaluates the point scale factor into VFATORESCALA. CALCULA_CONVERGENCIA unpacks the packed
' degree-minute-second angles in VLACM and VLOCM and builds northing and easting series from them.
' It then recovers a footpoint latitude and writes the meridian convergence as
' degree-minute-second text into VCM. Both choose the ellipsoid from IDATUM (0 to 3) and take the
' central meridian from XMC, which the ComboBox4 handler sets. PI is assigned in
' CALCULA_FATOR_ESCALA and only read in CALCULA_CONVERGENCIA.
Partial Public Class FormMEMORIAL
    Inherits System.Windows.Forms.Form

    Private Sub CALCULA_FATOR_ESCALA()
        Dim CENTRAL_MERIDIAN, FALSE_EASTING, LAT_ORIG, LAT_DEG, False_Northing, SCALE_FACTOR As Double
        Dim A, ALFA, B, C1, SQRC, D1, SQRD, DL, E, F, G, SQRG, SEN1, COS1 As Double
        Dim GAMA, GAMA2, FF As Double
        Dim XUTM, YUTM As Double

        ' PI is shared state; CALCULA_CONVERGENCIA reads it without assigning it, so its arc
        ' coefficient B depends on PI already holding this value.
        PI = 3.14159265358979

        ' IDATUM selects the semi-major axis; a value outside 0 to 3 leaves A at 0, and the Double
        ' divisions by A further on then give infinity or NaN rather than an exception.
        If IDATUM = 0 Then A = 6378160
        If IDATUM = 1 Then A = 6378388
        If IDATUM = 2 Then A = 6378137
        If IDATUM = 3 Then A = 6378137

        ' This constant is the flattening for IDATUM 0; the other datums take theirs from their semi-minor axes.
        ALFA = 0.003352891869237217
        If IDATUM = 1 Then ALFA = (A - 6356911.94612795) / A
        If IDATUM = 2 Then ALFA = (A - 6356752.31424518) / A
        If IDATUM = 3 Then ALFA = (A - 6356752.31) / A

        ' Val reads the leading number using a period as the decimal separator in any culture,
        ' stops at a comma, and returns 0 for non-numeric text.
        XUTM = Val(VUTMX)
        YUTM = Val(VUTMY)

        ' The sign of XMC is flipped, so a selection of "45" gives a central meridian of -45
        ' degrees.
        CENTRAL_MERIDIAN = -(Val(XMC))
        ' FALSE_EASTING is subtracted from YUTM and False_Northing from XUTM in the formulas that
        ' follow, so each offset goes with the coordinate it is used on there.
        FALSE_EASTING = 10000000
        False_Northing = 500000
        SCALE_FACTOR = 0.9996#

        ' SQRC equals 1/(2/f - 1) = f/(2 - f); for IDATUM 2, f is about 0.0033528, which gives
        ' SQRC of about 0.0016792.
        SQRC = ((2 / ALFA) - 1) ^ -1
        C1 = (1 + 3 * SQRC * ((-1) + (7 / 4.0#) * SQRC * (1 - SQRC / 0.79)))
        B = 1 - C1 + (4 / 10.0# ^ 10)
        SQRD = 3 * SQRC * (1 - SQRC / 0.269)
        D1 = (47 / 25.0#) * SQRD
        ' DL scales the offset YUTM by (1 - f)/(k0 · C1 · A) into an angle in radians, the first
        ' latitude estimate; F then adds the series correction in cos² DL and tan DL.
        DL = (YUTM - FALSE_EASTING) * (1 - ALFA) / (SCALE_FACTOR * C1 * A)

        E = Math.Cos(DL) ^ 2
        F = DL + B * E * Math.Tan(DL) * (1 + SQRD * E * (1 + D1 * E))
        G = Math.Tan(F)
        SQRG = G ^ 2
        ' FF = 2f - f² is the squared eccentricity, B is reused for FF/(1 - FF), about 0.0067395
        ' for IDATUM 2, and C1 becomes that value times cos² F; their earlier values are no longer
        ' needed.
        FF = 2 * ALFA - ALFA ^ 2
        B = FF / (1 - FF)
        C1 = B * Math.Cos(F) ^ 2
        D1 = Math.Sqrt(1 + C1)

        ' DL is reused for the offset XUTM scaled by sqrt(1 + C1)(1 - f)/(A · k0), again an angle
        ' in radians, and SQRC becomes its square.
        DL = D1 * (1 - ALFA) * (XUTM - False_Northing) / (A * SCALE_FACTOR)
        SQRC = DL ^ 2
        GAMA = G * SQRC / 2
        SQRD = SQRG * (1 - C1 * (2 + 3 * C1)) + C1 * (2 - C1)
        D1 = 4 + 3 * SQRG * (2 + SQRG)

        ' GAMA is the correction that turns the footpoint F into the latitude, and GAMA2 is the
        ' longitude difference from the central meridian in radians, obtained through the division
        ' by cos F.
        GAMA = GAMA * ((-1) - C1 + SQRC / 12 * (5 + 3 * SQRD - SQRC / 2 * D1))
        GAMA2 = 1 + 2 * SQRG + C1 - SQRC / 20 * (5.5 + 4 * SQRG * (7 + 6 * SQRG))
        GAMA2 = DL / Math.Cos(F) * (1 - SQRC / 6 * GAMA2)

        ALFA = F + GAMA
        SEN1 = Math.Sin(ALFA)
        COS1 = Math.Cos(ALFA)

        ' LAT_ORIG holds an absolute longitude in radians: the central meridian converted with
        ' PI/180, plus GAMA2.
        LAT_ORIG = PI * CENTRAL_MERIDIAN / 180 + GAMA2

        ' LAT_DEG first gets a series in GAMA2 and the sine and cosine of the latitude, but the
        ' next statement overwrites it, and only that second value is formatted.
        LAT_DEG = GAMA2 * SEN1 + (GAMA2 ^ 3 / 3) * SEN1 * COS1 ^ 2 * (1 + 3 * C1 + 2 * C1 ^ 2) + (GAMA2 ^ 5 / 15) * SEN1 * COS1 ^ 4 * (2 - SQRG)

        ' The scale is k0 times 1 plus terms in powers of (GAMA2 · cos latitude)²; at GAMA2 = 0
        ' every term vanishes, so a point on the central meridian reports 0.9996.
        LAT_DEG = SCALE_FACTOR * (1 + GAMA2 ^ 2 * COS1 ^ 2 / 2 * (1 + C1) + GAMA2 ^ 4 * COS1 ^ 4 / 24 * (5 - 4 * SQRG + 14 * C1 + 13 * C1 ^ 2 - 28 * SQRG * C1 + 4 * C1 ^ 3 - 48 * SQRG * C1 ^ 2 - 24 * SQRG * C1 ^ 3) + GAMA2 ^ 6 * COS1 ^ 6 / 720 * (61 - 148 * SQRG + 16 * SQRG ^ 2))  ' K ON LON LAT

        SQRG = 1 + C1 + GAMA2 ^ 2 * COS1 ^ 2 / 12 * (5 - 4 * SQRG + 42 * C1 + 13 * C1 ^ 2)
        GAMA2 = SCALE_FACTOR * (1 + GAMA2 ^ 2 * COS1 ^ 2 / 2 * SQRG) ' K ON LAT

        SCALE_FACTOR = LAT_DEG - GAMA2

        ' "#0.00000000" always gives eight decimals, so 0.9996 becomes 0.99960000, with the
        ' decimal separator taken from the current culture.
        VFATORESCALA = Format(LAT_DEG, "#0.00000000")


    End Sub

    ''' <summary>
    ''' Converts the packed latitude and longitude to decimal degrees and computes a non-negative
    ''' northing and easting from ellipsoid series. It then inverts the meridian arc to a footpoint
    ''' latitude and sums a convergence series in arc seconds. The result is formatted as signed
    ''' degrees, minutes and seconds into VCM.
    ''' </summary>
    Private Sub CALCULA_CONVERGENCIA()
        Dim LATITUDE, LONGITUDE, MERIDIANO_CENTRAL_, E, TOTGRAU As Double
        Dim FALSENORTE, FATOR_DE_ESCALA As Double
        Dim MOFL, MOFT As Double
        Dim TAMANHOA, TAMANHOB As Double
        Dim SS, TT, UU As Double
        Dim A, B, A4, A6, A8, A10 As Double
        Dim C1, D1, F1, H1, E1, G1, M, N, P, Q As Double
        Dim XE, E2, E4, E6, E8, E10 As Double
        Dim MERIDDEGRAU, MERIDDEGRAU1, LONDESCDEC As Double
        Dim DLATITUDE, DLONGITUDE, DMERICENT As Double
        Dim INVE1, INVE2 As Double
        Dim TERMO1, TERMO2, TERMO3, TERMO4, NORTE As Double
        Dim LESTE1, LESTE2, LESTE3, LESTE As Double
        Dim XLAT, DENOM, BB2, BB3, BB4, BB5, BB6, CC2, CC3, CC4, CC5, CC6, DLAT0, DLATF As Double
        Dim ARCSEG, LATF, NLAT, TLAT, ETA As Double
        Dim CONV1, CONV3, CONV5, CONVDEC, CONVABS, GRAU, MINDEC, MINUTO, SEGUNDO, SEGDEC, CONVDEG As Double

        ' VLACM and VLOCM hold angles packed as degrees.minutesseconds; the blocks that follow
        ' unpack them into decimal degrees.
        LATITUDE = VLACM
        LONGITUDE = VLOCM
        MERIDIANO_CENTRAL_ = (Val(XMC) * -1)

        If IDATUM = 0 Then MOFL = 6378160
        If IDATUM = 1 Then MOFL = 6378388
        If IDATUM = 2 Then MOFL = 6378137
        If IDATUM = 3 Then MOFL = 6378137

        If IDATUM = 0 Then MOFT = 6356774.71919531
        If IDATUM = 1 Then MOFT = 6356911.94612795
        If IDATUM = 2 Then MOFT = 6356752.31424518
        If IDATUM = 3 Then MOFT = 6356752.31

        TAMANHOA = MOFL
        TAMANHOB = MOFT

        ' E is the first eccentricity sqrt(a² - b²)/a from the axes picked by IDATUM, and E2 to
        ' E10 are its even powers for the series coefficients.
        E = Math.Sqrt((TAMANHOA ^ 2 - TAMANHOB ^ 2)) / TAMANHOA
        SS = E ^ 2
        XE = E
        E2 = XE ^ 2
        E4 = XE ^ 4
        E6 = XE ^ 6
        E8 = XE ^ 8
        E10 = XE ^ 10

        ' UU, TT, C1, D1, F1 and H1 are the coefficients of the meridian-arc series UU·φ -
        ' ½TT·sin2φ + ¼C1·sin4φ and so on, as used in TERMO1. A is the sin2φ arc coefficient, and
        ' B is the arc per degree, including π/180.
        TT = 0.75 * E2 + 0.9375 * E4 + 1.025390625 * E6 + 1.07666015625 * E8 + 1.1103057861328125 * E10
        A = TT * TAMANHOA * (1 - SS) / 2
        UU = 1 + 0.75 * E2 + 0.703125 * E4 + 0.68359375 * E6 + 0.67291259765625 * E8 + 0.6661834716796875 * E10
        B = UU * TAMANHOA * (1 - SS) * PI / 180

        ' This is 180/π, about 57.29578, so B times it is the arc per radian.
        FATOR_DE_ESCALA = 180 / (Math.Atan(1) * 4)
        ' Fix truncates toward zero, so -23.3015 keeps -23 degrees and leaves a negative
        ' remainder; Int would floor it to -24.
        If LONGITUDE < 0 Then
            MERIDDEGRAU = Fix(LONGITUDE)
        Else
            MERIDDEGRAU = Int(LONGITUDE)
        End If

        E1 = (LONGITUDE - MERIDDEGRAU) * 100

        ' Int floors a negative remainder one step too far, so this branch adds 1 back to get the
        ' whole minutes; a positive value such as 45.3015 gives 45 + 30/60 + 0.15·100/3600, about
        ' 45.504167.
        If Int(E1) < 0 Then
            M = Int(E1 + 1) / 60
            P = MERIDDEGRAU + M + ((E1 - (1 + Int(E1))) * 100 / 3600)
        Else
            M = Int(E1) / 60
            P = MERIDDEGRAU + M + ((E1 - Int(E1)) * 100 / 3600)
        End If

        C1 = 0.234375 * E4 + 0.41015625 * E6 + 0.538330078125 * E8 + 0.63446044921875 * E10
        D1 = 0.068359375 * E6 + 0.15380859375 * E8 + 0.23792266845703125 * E10
        F1 = 0.01922607421875 * E8 + 0.0528717041015625 * E10
        H1 = 0.00487518310546875 * E10

        If LATITUDE < 0 Then
            MERIDDEGRAU1 = Fix(LATITUDE)
        Else
            MERIDDEGRAU1 = Int(LATITUDE)
        End If

        E1 = (LATITUDE - MERIDDEGRAU1) * 100

        ' Worked case: -23.3015 gives E1 = -30.15 and Int(E1) = -31, so N = Int(-29.15)/60 = -0.5;
        ' seconds add (-30.15 + 30)·100/3600, about -0.0041667, so Q is about -23.504167, which is
        ' -23°30'15".
        If Int(E1) < 0 Then
            N = Int(E1 + 1) / 60
            Q = MERIDDEGRAU1 + N + ((E1 - (1 + Int(E1))) * 100 / 3600)

        Else
            N = Int(E1) / 60
            Q = MERIDDEGRAU1 + N + ((E1 - Int(E1)) * 100 / 3600)

        End If

        ' This repeats the same unpacking, so DLONGITUDE equals P, and DLATITUDE further on equals
        ' Q.
        If LONGITUDE < 0 Then
            LONDESCDEC = Fix(LONGITUDE)
        Else
            LONDESCDEC = Int(LONGITUDE)
        End If

        E1 = (LONGITUDE - LONDESCDEC) * 100

        If Int(E1) < 0 Then
            G1 = Int(E1 + 1) / 60
            DLONGITUDE = (LONDESCDEC + G1 + ((E1 - (1 + Int(E1))) * 100 / 3600))
        Else
            G1 = Int(E1) / 60
            DLONGITUDE = (LONDESCDEC + G1 + ((E1 - Int(E1)) * 100 / 3600))
        End If

        ' DMERICENT is a/sqrt(1 - e²·sin²φ) at latitude Q, the prime-vertical radius used by every
        ' northing and easting term.
        DMERICENT = TAMANHOA / Math.Sqrt(1 - SS * Math.Sin(Q * PI / 180) ^ 2)

        ' *** 1 TERMO
        TERMO1 = 0.9996 * (TAMANHOA * (1 - SS) * (UU * (Q * PI / 180) - (1 / 2.0#) * TT * Math.Sin(2 * RADIANOS(Q)) + (1 / 4.0#) * C1 * Math.Sin(4 * RADIANOS(Q)) - (1 / 6.0#) * D1 * Math.Sin(6 * RADIANOS(Q)) + (1 / 8.0#) * F1 * Math.Sin(8 * RADIANOS(Q)) - (1 / 10.0#) * H1 * Math.Sin(10 * RADIANOS(Q))) * Math.Sign(Q))

        ' *** 2 TERMO
        TERMO2 = DMERICENT * Math.Sin(RADIANOS(Q * Math.Sign(Q))) * Math.Cos(RADIANOS(Q * Math.Sign(Q))) * 2.35044305389E-11 / 2 * 99960000 * ((P - MERIDIANO_CENTRAL_) * 3600 * 0.0001 * Math.Sign((P - MERIDIANO_CENTRAL_) * 3600 * 0.0001)) ^ 2

        ' INVE1 is the second eccentricity sqrt(a² - b²)/b; its square INVE2 supplies the η²
        ' terms.
        INVE1 = Math.Sqrt((TAMANHOA ^ 2 - TAMANHOB ^ 2)) / TAMANHOB
        INVE2 = INVE1 ^ 2

        If LATITUDE < 0 Then
            LONDESCDEC = Fix(LATITUDE)
        Else
            LONDESCDEC = Int(LATITUDE)
        End If

        E1 = (LATITUDE - LONDESCDEC) * 100

        If Int(E1) < 0 Then
            G1 = Int(E1 + 1) / 60
            DLATITUDE = (LONDESCDEC + G1 + ((E1 - (1 + Int(E1))) * 100 / 3600))

        Else
            G1 = Int(E1) / 60
            DLATITUDE = (LONDESCDEC + G1 + ((E1 - Int(E1)) * 100 / 3600))

        End If

        ' *** 3 TERMO
        TERMO3 = 5.5245825495862E-22 * DMERICENT * Math.Sin(RADIANOS(Q * Math.Sign(Q))) * Math.Cos(RADIANOS(Q * Math.Sign(Q))) ^ 3 / 24 * (5 - Math.Tan(RADIANOS(Q * Math.Sign(Q))) ^ 2 + 9 * INVE2 * Math.Cos(RADIANOS(Q * Math.Sign(Q))) ^ 2 + 4 * INVE2 ^ 2 * Math.Cos(RADIANOS(Q * Math.Sign(Q))) ^ 4) * 0.9996 * 1.0E+16 * ((P - MERIDIANO_CENTRAL_) * 3600 * 0.0001 * Math.Sign((P - MERIDIANO_CENTRAL_) * 3600 * 0.0001)) ^ 4

        ' *** 4 TERMO
        TERMO4 = 1.29852166793243E-32 * DMERICENT * (Math.Sin(RADIANOS(DLATITUDE * Math.Sign(DLATITUDE))) * (Math.Cos(RADIANOS(DLATITUDE * Math.Sign(DLATITUDE))) ^ 5 / 720) * (61 - 58 * Math.Tan(RADIANOS(DLATITUDE * Math.Sign(DLATITUDE))) ^ 2 + Math.Tan(RADIANOS(DLATITUDE * Math.Sign(DLATITUDE))) ^ 4 + 270 * INVE2 * Math.Cos(RADIANOS(DLATITUDE * Math.Sign(DLATITUDE))) ^ 2 - 330 * INVE2 * Math.Sin(RADIANOS(DLATITUDE * Math.Sign(DLATITUDE))) ^ 2) * 0.9996 * 1.0E+24) * (0.0001 * (MERIDIANO_CENTRAL_ * Math.Sign(MERIDIANO_CENTRAL_) - DLONGITUDE * Math.Sign(DLONGITUDE)) * 3600 * Math.Sign(0.0001 * (DLONGITUDE * Math.Sign(MERIDIANO_CENTRAL_) - MERIDIANO_CENTRAL_ * Math.Sign(DLONGITUDE)) * 3600)) ^ 6

        ' Each term uses the absolute latitude, or multiplies by its own sign, and the longitude
        ' difference enters as an even power of its absolute value, so NORTE is the distance from
        ' the equator in either hemisphere.
        NORTE = TERMO1 + TERMO2 + TERMO3 + TERMO4
        ' Dividing by k0 and by the arc per radian gives a first footpoint latitude XLAT in
        ' radians.
        XLAT = NORTE / (0.9996 * B * FATOR_DE_ESCALA)

        A4 = C1 * TAMANHOA * (1 - SS) / 4
        A6 = D1 * TAMANHOA * (1 - SS) / 6
        A8 = F1 * TAMANHOA * (1 - SS) / 8
        A10 = H1 * TAMANHOA * (1 - SS) / 10

        ' DENOM is the derivative of the arc series with respect to latitude at XLAT. DLAT0 is the
        ' first-order correction, and the BB and CC coefficients add the higher powers of DLAT0 up
        ' to the sixth.
        DENOM = B * FATOR_DE_ESCALA - 2 * A * Math.Cos(2 * XLAT) + 4 * A4 * Math.Cos(4 * XLAT) - 6 * A6 * Math.Cos(6 * XLAT) + 8 * A8 * Math.Cos(8 * XLAT) - 10 * A10 * Math.Cos(10 * XLAT)

        BB2 = -1 / DENOM * (2 * A * Math.Sin(2 * XLAT) - 8 * A4 * Math.Sin(4 * XLAT) + 18 * A6 * Math.Sin(6 * XLAT))
        BB3 = -1 / DENOM * (4 / 3 * A * Math.Cos(2 * XLAT) - (32 / 3 * (A4 * Math.Cos(4 * XLAT)) + 36 * A6 * Math.Cos(6 * XLAT)))
        BB4 = -1 / DENOM * (2 / 3 * A * Math.Sin(2 * XLAT) + 32 / 3 * A4 * Math.Sin(4 * XLAT) - 54 * A6 * Math.Sin(6 * XLAT))
        BB5 = -1 / DENOM * (4 / 15 * A * Math.Cos(2 * XLAT) + 128 / 15 * A4 * Math.Cos(4 * XLAT) - 64.8 * A6 * Math.Cos(6 * XLAT))

        CC3 = BB3 + 2 * BB2 ^ 2
        CC4 = BB4 + 5 * BB2 * BB3 + 5 * BB2 ^ 3
        CC5 = BB5 + 6 * BB2 * BB4 + 3 * BB3 ^ 2 + 21 * BB2 ^ 2 * BB3 + 14 * BB2 ^ 4

        BB6 = -1 / DENOM * (4 / 15 * A * Math.Sin(2 * XLAT) - 128 / 15 * A4 * Math.Sin(4 * XLAT) + 64.8 * A6 * Math.Sin(6 * XLAT))
        CC2 = BB2

        DLAT0 = (A * Math.Sin(2 * XLAT) - A4 * Math.Sin(4 * XLAT) + A6 * Math.Sin(6 * XLAT) - A8 * Math.Sin(8 * XLAT) + A10 * Math.Sin(10 * XLAT)) / DENOM

        CC6 = BB6 + 7 * (BB2 * BB5 + BB3 * BB4) + 28 * (BB2 ^ 2 * BB4 + BB2 * BB3 ^ 2) + 84 * BB2 ^ 3 * BB3 + 42 * BB2 ^ 5

        DLATF = DLAT0 + CC2 * DLAT0 ^ 2 + CC3 * DLAT0 ^ 3 + CC4 * DLAT0 ^ 4 + CC5 * DLAT0 ^ 5 + CC6 * DLAT0 ^ 6

        ' LESTE1 to LESTE3 form the easting series; the longitude difference enters in seconds
        ' times 0.0001, and each odd power is multiplied by its own sign, so the easting is
        ' non-negative.
        LESTE1 = DMERICENT * Math.Cos(RADIANOS(DLATITUDE * Math.Sign(DLATITUDE))) * 4.84813681107636E-06 * 0.9996 * 10000 * ((DLONGITUDE - MERIDIANO_CENTRAL_) * 3600 * 0.0001 * Math.Sign((DLONGITUDE - MERIDIANO_CENTRAL_) * 3600 * 0.0001))

        LESTE2 = 1.13952694919095E-16 * DMERICENT * (Math.Cos(RADIANOS(DLATITUDE * Math.Sign(DLATITUDE))) ^ 3 / 6) * (1 - Math.Tan(RADIANOS(DLATITUDE * Math.Sign(DLATITUDE))) ^ 2 + INVE2 * Math.Cos(RADIANOS(DLATITUDE * Math.Sign(DLATITUDE))) ^ 2) * 0.9996 * 1.0E+12 * (0.0001 * (MERIDIANO_CENTRAL_ * Math.Sign(MERIDIANO_CENTRAL_) - DLONGITUDE * Math.Sign(DLONGITUDE)) * 3600) ^ 3 * Math.Sign(0.0001 * (MERIDIANO_CENTRAL_ * Math.Sign(MERIDIANO_CENTRAL_) - DLONGITUDE * Math.Sign(DLONGITUDE)) * 3600)

        LESTE3 = 2.6783932024479E-27 * DMERICENT * Math.Cos(RADIANOS(DLATITUDE * Math.Sign(DLATITUDE))) ^ 5 / 120 * (5 - 18 * Math.Tan(RADIANOS(DLATITUDE * Math.Sign(DLATITUDE))) ^ 2 + Math.Tan(RADIANOS(DLATITUDE * Math.Sign(DLATITUDE))) ^ 4 + 14 * INVE2 * Math.Cos(RADIANOS(DLATITUDE * Math.Sign(DLATITUDE))) ^ 2 - 58 * INVE2 * Math.Sin(RADIANOS(DLATITUDE * Math.Sign(DLATITUDE))) ^ 2) * 0.9996 * 1.0E+20 * (0.0001 * (MERIDIANO_CENTRAL_ * Math.Sign(MERIDIANO_CENTRAL_) - DLONGITUDE * Math.Sign(DLONGITUDE)) * 3600 * Math.Sign(0.0001 * (MERIDIANO_CENTRAL_ * Math.Sign(MERIDIANO_CENTRAL_) - DLONGITUDE * Math.Sign(DLONGITUDE)) * 3600)) ^ 5

        LESTE = LESTE1 + LESTE2 + LESTE3

        FALSENORTE = 0
        ARCSEG = 4.84813681E-06

        LATF = XLAT + DLATF
        ' NLAT, TLAT and ETA are the prime-vertical radius, the tangent and η at the corrected
        ' footpoint LATF.
        NLAT = TAMANHOA / (1 - SS * Math.Sin(LATF) ^ 2) ^ 0.5
        TLAT = Math.Tan(LATF)
        ETA = INVE2 ^ 0.5 * Math.Cos(LATF)

        ' Each convergence term divides by ARCSEG to give arc seconds, CONV3 enters negated, and
        ' their sum divided by 3600 gives degrees.
        CONV5 = (2 + 5 * TLAT ^ 2 + 3 * TLAT ^ 4) * LESTE ^ 5 * (Math.Tan(LATF) / (15 * NLAT ^ 5 * ARCSEG * 0.9980015993601282))
        CONV3 = (1 + TLAT ^ 2 - ETA ^ 2 - 2 * ETA ^ 4) * -1 * LESTE ^ 3 * (Math.Tan(LATF) / (3 * NLAT ^ 3 * ARCSEG * 0.9988004799360002))
        CONV1 = Math.Tan(LATF) / (NLAT * ARCSEG * 0.9996) * LESTE

        CONVDEC = (CONV5 + CONV3 + CONV1) / 3600
        ' The sign is dropped here; CONVDEG below takes the sign of (longitude - meridian) ·
        ' latitude, because the LESTE terms use only the size of the longitude difference.
        CONVABS = Math.Abs(CONVDEC)

        If CONVABS < 0 Then
            GRAU = 1 + Int(CONVABS)
        Else
            GRAU = Int(CONVABS)
        End If

        ' Example: CONVABS 0.5125 east of the meridian in the south gives MINDEC 30.75, MINUTO 30,
        ' SEGUNDO 45 and CONVDEG -0.3045.
        MINDEC = (CONVABS - GRAU) * 60
        MINUTO = Int(MINDEC)
        SEGUNDO = Math.Abs(Int(MINDEC) - MINDEC) * 60
        SEGDEC = SEGUNDO / 10000
        ' MINUTO/100 + SEGDEC packs minutes and seconds back into degrees.minutesseconds form
        ' before the sign is applied.
        CONVDEG = Math.Sign((DLONGITUDE - MERIDIANO_CENTRAL_) * CONVDEC) * (MINUTO / 100 + GRAU + SEGDEC)

        TOTGRAU = CONVDEG
        ' For 0.3045, the format gives "+00.304500"; the Mid calls skip the fourth character, the
        ' decimal separator in any culture, and the seconds come from SEGDEC·10000 = 45, giving
        ' +00°30'45.00" with a trailing space.
        VCM = Format(TOTGRAU, "+#00.000000;-#00.000000")
        VCM = Mid(VCM, 1, 3) + "°" + Mid(VCM, 5, 2) + "'" + Format(SEGDEC * 10000, "00.00") + """ "
    End Sub


    ''' <summary>
    ''' Uses π as 4·atan(1), independent of the shared PI, so RADIANOS(180) returns π; the ByRef
    ''' argument is not modified, and expression arguments such as Q*Math.Sign(Q) are passed as
    ''' temporaries.
    ''' </summary>
    Private Function RADIANOS(ByRef ANGG As Double) As Double
        RADIANOS = ANGG * (4 * Math.Atan(1) / 180)
    End Function
    ''' <summary>
    ''' This is the inverse of RADIANOS, so GRAUS(π) returns 180.
    ''' </summary>
    Private Function GRAUS(ByRef ANGR As Double) As Double
        GRAUS = ANGR * (180 / (4 * Math.Atan(1)))
    End Function

    ''' <summary>
    ''' The text goes into XMC unconverted; both calculations read it through Val and negate it, so
    ''' the change takes effect at their next call.
    ''' </summary>
    Private Sub ComboBox4_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox4.SelectedIndexChanged
        XMC = ComboBox4.Text

    End Sub

    ''' <summary>
    ''' Pairs a control with its left, top, width and height stored as Single.
    ''' </summary>
    Private Structure ControlPlaces
        Public Contrl As System.Windows.Forms.Control
        Public Left As Single
        Public Top As Single
        Public Width As Single
        Public Height As Single
    End Structure

End Class
