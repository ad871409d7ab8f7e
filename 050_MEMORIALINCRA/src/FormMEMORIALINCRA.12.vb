' Converts one UTM coordinate pair, read from the VUTMX and VUTMY fields, into latitude and
' longitude, with the zone taken from ComboBox4 and the hemisphere from ComboBox3. CONVERTE_UTMGEO
' first picks the ellipsoid axes from IDATUM and scales easting and northing to dimensionless
' transverse Mercator values. It then inverts the Krüger series with the B2..B14 coefficients and
' refines the latitude by a fixed run of Newton steps that call ATanH. The results go to shared
' fields as decimal degrees (VLOD, VLAD, VLOCM, VLACM) and as degree-minute-second text (VLO,
' VLODEC, VLA, VLADEC), with the number of seconds decimals set by NCDG. TRANSPORTA_SEGUNDOS
' carries seconds that rounded up to 60 into minutes and degrees, and Option Compare Text makes
' string comparisons in the file ignore case.
Option Compare Text

Partial Public Class FormMEMORIALINCRA
    Inherits System.Windows.Forms.Form

    '    Esferóide	        a 	eccentricidade	   b 	        1/flattering	 f
    'International 1924	6.378.388,000	0,08199188998	6.356.911,946	297,000000000	0,0033670033670
    'Hayford 1909	    6.378.388,000	0,08199188998	6.356.911,946	297,000000000	0,0033670033670
    'Clark 1880 IGN	        6.378.249,145	0,08248325676	6.356.514,869	293,466020000	0,0034075203141
    'Clark 1880	6.378.249,145	0,08248325676	6.356.514,870	293,465000000	0,0034075204872  
    'SIRGAS 2000	    6.378.137,000	0,08181881067	6.356.752,314	298,257222101	0,0033528106647
    'WGS-84	            6.378.137,000	0,08181881067	6.356.752,314	298,257223563	0,0033528106643

    'Rotina para fazer os cálculos

    Private Sub CONVERTE_UTMGEO()
        ' PI is a shared field set here before use, and every radians-to-degrees step below
        ' divides by it.
        PI = 3.14159265358979

        Dim xxtmm As Double
        ' Rounds the easting to NCDC decimals by formatting it with a fixed en-US culture, so the
        ' text always uses a dot. Val then parses it back, and Val reads only a dot as the decimal
        ' separator. For example, 712345.6789 with NCDC = 2 becomes "712345.68" and then
        ' 712345.68.
        xxtmm = Val(Val(VUTMX).ToString("F" & NCDC, System.Globalization.CultureInfo.CreateSpecificCulture("en-US")).ToString)

        Dim yutmm As Double
        ' The northing is rounded the same way, so both inputs carry the same precision into the
        ' projection math.
        yutmm = Val(Val(VUTMY).ToString("F" & NCDC, System.Globalization.CultureInfo.CreateSpecificCulture("en-US")).ToString)

        Dim FUSOUTMM As Integer
        ' The combo value is later added straight to the longitude difference in degrees, so it
        ' acts as the central meridian in degrees. Val of blank text gives 0.
        FUSOUTMM = Val(ComboBox4.Text)
        ' The two literals are equal, so this branch always runs and the central meridian is
        ' always negative (west). The E branch that follows never runs.
        If "W" = "W" Then
            FUSOUTMM = (FUSOUTMM * (-1))
        End If

        If "W" = "E" Then
            FUSOUTMM = FUSOUTMM
        End If

        Dim HEMISFERIO As Integer 'HEMISFERIO 1-NORTE -1-SUL

        ' Any text other than N or S leaves HEMISFERIO at 0, and the later tests then take the
        ' southern path.
        If ComboBox3.Text = "N" Then
            HEMISFERIO = 1
        End If
        If ComboBox3.Text = "S" Then
            HEMISFERIO = -1
        End If

        Dim A As Double
        Dim B As Double

        ' Each IDATUM value from 0 to 3 selects a semi-major axis A and a semi-minor axis B in
        ' metres. For any other value both stay 0.
        If IDATUM = 0 Then
            A = 6378160.0
            B = 6356774.71919531
        End If
        If IDATUM = 1 Then
            A = 6378388.0
            B = 6356911.94612795
        End If
        If IDATUM = 2 Then
            A = 6378137.0
            B = 6356752.31424518
        End If
        If IDATUM = 3 Then
            A = 6378137.0
            B = 6356752.314140356
        End If


        Dim ECC As Double
        ' First eccentricity from the axes, e = sqrt(1 - (b/a)²). It drives the Newton latitude
        ' refinement below.
        ECC = Math.Sqrt(1.0 - (B / A) ^ 2)  'ecentricidade

        Dim K0 As Double
        Dim K As Double
        K0 = ECC
        K = 0#
        ' This overwrites the eccentricity stored in K0 just above. The UTM central scale factor
        ' 0.9996 is what K carries into the scaling of easting and northing.
        K0 = 0.9996
        K = K0

        Dim EP2 As Double
        ' Because sqrt(1 - e²) equals B / A, this evaluates to (A - B) / (A + B), the same
        ' quantity as f below.
        EP2 = (1.0 - Math.Sqrt(1.0 - (ECC * ECC))) / (1.0 + Math.Sqrt(1.0 - (ECC * ECC)))

        'Determine shift and zone width
        Dim Esp As Double
        Dim f As Double
        Dim xx As Double

        ' UTM false easting in metres, subtracted from the easting before scaling.
        Esp = 500000.0
        ' Despite the name, f is the third flattening n = (a - b) / (a + b), and every series
        ' below is expanded in it.
        f = (A - B) / (A + B)
        ' Rectifying radius: a / (1 + n) times its even power series in n up to n^10. Dividing by
        ' K times this turns metres into the dimensionless xi and eta.
        xx = (A / (1.0 + f)) * (1.0 + 0.25 * (f ^ 2) + ((f ^ 4) / 64.0) + ((f ^ 6) / 256.0) + ((25 / 16384) * (f ^ 8)) + ((49 / 65536) * (f ^ 10)))

        'Compute series coefficients
        Dim B2, B4, B6, B8, B10, B12, B14 As Double
        ' These are the reverse-series coefficients of the Krüger transverse Mercator expansion,
        ' each B2k starting at f^k and kept to f^10. VB's / is floating-point division, so integer
        ' ratios such as 1 / 2 give 0.5 and not 0. B10 to B14 mix such ratios with precomputed
        ' decimal constants.
        B2 = (1 / 2) * f - (2 / 3) * (f ^ 2) + (37 / 96) * (f ^ 3) - (1 / 360) * (f ^ 4) - (81 / 512) * (f ^ 5) + (96199 / 604800) * (f ^ 6) - (5406467 / 38707200) * (f ^ 7) + (7944359 / 67737600) * (f ^ 8) - (7378753979 / 97542144000) * (f ^ 9) + (25123531261 / 804722688000) * (f ^ 10)
        B4 = (1 / 48) * (f ^ 2) + (1 / 15) * (f ^ 3) - (437 / 1440) * (f ^ 4) + (46 / 105) * (f ^ 5) - (1118711 / 3870720) * (f ^ 6) + (51841 / 1209600) * (f ^ 7) + (24749483 / 348364800) * (f ^ 8) - (115295683 / 1397088000) * (f ^ 9) + (5487737251099 / 51502252032000) * (f ^ 10)
        B6 = (17 / 480) * (f ^ 3) - (37 / 840) * (f ^ 4) - (209 / 4480) * (f ^ 5) + (5569 / 90720) * (f ^ 6) + (9261899 / 58060800) * (f ^ 7) - (6457463 / 17740800) * (f ^ 8) + (2473691167 / 9289728000) * (f ^ 9) - (852549456029 / 20922789888000) * (f ^ 10)
        B8 = (4397 / 161280) * (f ^ 4) - (11 / 504) * (f ^ 5) - (830251 / 7257600) * (f ^ 6) + (466511 / 2494800) * (f ^ 7) + (324154477 / 7664025600) * (f ^ 8) - (937932223 / 3891888000) * (f ^ 9) - (89112264211 / 5230697472000) * (f ^ 10)
        B10 = (4583 / 161280) * (f ^ 5) - (108847 / 3991680) * (f ^ 6) - (8005831 / 63866880) * (f ^ 7) + (22894433 / 124540416) * (f ^ 8) + 0.20204924280973116 * (f ^ 9) - 0.5153270518502853 * (f ^ 10)
        B12 = 0.03233083094085698 * (f ^ 6) - 0.031533210231126894 * (f ^ 7) - 0.17070029912733595 * (f ^ 8) + 0.2501531511367821 * (f ^ 9) + 0.3279611048084538 * (f ^ 10)
        B14 = 0.03973552796306703 * (f ^ 7) - 0.03993272440972094 * (f ^ 8) - 0.23917275861375797 * (f ^ 9) + 0.34215442318796035 * (f ^ 10)
        'End Compute Coeff


        'Compute Xi and Nu Prime
        Dim larg As Double
        Dim xip As Double
        Dim eta As Double

        ' In the north, xi is the northing over K·xx. Otherwise the southern false northing of
        ' 10,000,000 m is removed first, so southern northings below that give a positive value
        ' here, and the sign is applied at output.
        If HEMISFERIO = 1 Then
            larg = yutmm / (K * xx)
        Else
            larg = (10000000.0 - yutmm) / (K * xx)
        End If

        ' eta is the signed distance from the central meridian over K·xx. Eastings below 500000
        ' give a negative eta and so a negative longitude difference.
        eta = (xxtmm - Esp) / (K * xx)
        ' Removes the series terms from xi and eta to get xi' and eta'. Sines pair with
        ' ModXSGL.Cosh and cosines with ModXSGL.Sinh at the same multiple of the argument, each
        ' with the coefficient of that index.
        xip = larg - (B2 * Math.Sin(2.0 * larg) * ModXSGL.Cosh(2.0 * eta) + B4 * Math.Sin(4.0 * larg) * ModXSGL.Cosh(4.0 * eta) + B6 * Math.Sin(6.0 * larg) * ModXSGL.Cosh(6.0 * eta) + B8 * Math.Sin(8.0 * larg) * ModXSGL.Cosh(8.0 * eta) + B10 * Math.Sin(10.0 * larg) * ModXSGL.Cosh(10.0 * eta) + B12 * Math.Sin(12.0 * larg) * ModXSGL.Cosh(12.0 * eta) + B14 * Math.Sin(14.0 * larg) * ModXSGL.Cosh(14.0 * eta))
        Dim etap As Double
        etap = eta - (B2 * Math.Cos(2.0 * larg) * ModXSGL.Sinh(2.0 * eta) + B4 * Math.Cos(4.0 * larg) * ModXSGL.Sinh(4.0 * eta) + B6 * Math.Cos(6.0 * larg) * ModXSGL.Sinh(6.0 * eta) + B8 * Math.Cos(8.0 * larg) * ModXSGL.Sinh(8.0 * eta) + B10 * Math.Cos(10.0 * larg) * ModXSGL.Sinh(10.0 * eta) + B12 * Math.Cos(12.0 * larg) * ModXSGL.Sinh(12.0 * eta) + B14 * Math.Cos(14.0 * larg) * ModXSGL.Sinh(14.0 * eta))

        Dim cte As Double
        ' cte is the tangent of the conformal latitude, tau' = sin xi' / sqrt(sinh² eta' + cos²
        ' xi'). The Newton steps below solve for the geodetic tangent that maps to it.
        cte = Math.Sin(xip) / Math.Sqrt((ModXSGL.Sinh(etap) ^ 2) + (Math.Cos(xip) ^ 2))
        'End Compute_Xi_Nu_Prime

        'Compute Conformal Latitude and Longitude Difference.
        Dim LONGDIF As Double
        ' Longitude difference from the central meridian in radians. Math.Atan limits the result
        ' to ±90°.
        LONGDIF = Math.Atan(ModXSGL.Sinh(etap) / Math.Cos(xip))
        ' End Compute_Conformal_Latitude_and_Longitude_Difference

        ' Compute Latitude
        Dim EsfaSinPhi1, Esfa1, TAU1, D1SIG, MDFTAU1, TAU2, N2SIG, TAU3, N3SIG, TAU4, N5SIG, Esfa5, D5SIG, MDFTAU4, TAU5, D5SIGN, Esfa5N, MDFTAU5, TAU6, MDFTAU6 As Double

        ' Newton's method on tau, starting from tau' itself. Here sigma =
        ' sinh(e·atanh(e·tau/sqrt(1+tau²))), the residual is tau·sqrt(1+sigma²) -
        ' sigma·sqrt(1+tau²) - tau', and the divisor is its derivative. Each block below repeats
        ' this from the previous TAU, seven steps in all, ending at TAU8.
        TAU1 = cte
        EsfaSinPhi1 = ModXSGL.Sinh((ECC * (ATanH(ECC * TAU1 / Math.Sqrt(1 + TAU1 ^ 2)))))
        Esfa1 = TAU1 * Math.Sqrt(1 + EsfaSinPhi1 ^ 2) - EsfaSinPhi1 * Math.Sqrt(1 + TAU1 ^ 2) - cte
        D1SIG = Math.Sqrt((1 + EsfaSinPhi1 ^ 2) * (1 + TAU1 ^ 2)) - EsfaSinPhi1 * TAU1
        MDFTAU1 = Esfa1 / (D1SIG * (1 - ECC ^ 2) * Math.Sqrt(1 + TAU1 ^ 2) / (1 + (1 - ECC ^ 2) * TAU1 ^ 2))
        TAU2 = TAU1 - MDFTAU1
        N2SIG = ModXSGL.Sinh(ECC * (ATanH(ECC * TAU2 / Math.Sqrt(1 + TAU2 ^ 2))))
        Esfa5 = TAU2 * Math.Sqrt(1 + N2SIG ^ 2) - N2SIG * Math.Sqrt(1 + TAU2 ^ 2) - cte
        D5SIG = Math.Sqrt((1 + N2SIG ^ 2) * (1 + TAU2 ^ 2)) - N2SIG * TAU2
        ' MDFTAU4 and MDFTAU5 are reused across steps. Each value is consumed by the next TAU
        ' before it is overwritten, so the blocks must stay in this order.
        MDFTAU4 = Esfa5 / (D5SIG * (1 - ECC ^ 2) * Math.Sqrt(1 + TAU2 ^ 2) / (1 + (1 - ECC ^ 2) * TAU2 ^ 2))

        'TERCEIRO GRAU
        TAU3 = TAU2 - MDFTAU4
        N3SIG = ModXSGL.Sinh(ECC * (ATanH(ECC * TAU3 / Math.Sqrt(1 + TAU3 ^ 2))))
        Esfa5N = TAU3 * Math.Sqrt(1 + N3SIG ^ 2) - N3SIG * Math.Sqrt(1 + TAU3 ^ 2) - cte
        D5SIGN = Math.Sqrt((1 + N3SIG ^ 2) * (1 + TAU3 ^ 2)) - N3SIG * TAU3
        MDFTAU5 = Esfa5N / (D5SIGN * (1 - ECC ^ 2) * Math.Sqrt(1 + TAU3 ^ 2) / (1 + (1 - ECC ^ 2) * TAU3 ^ 2))

        'QUARTO GRAU
        TAU4 = TAU3 - MDFTAU5
        N5SIG = ModXSGL.Sinh(ECC * (ATanH(ECC * TAU4 / Math.Sqrt(1 + TAU4 ^ 2))))
        Esfa5 = TAU4 * Math.Sqrt(1 + N5SIG ^ 2) - N5SIG * Math.Sqrt(1 + TAU4 ^ 2) - cte
        D5SIG = Math.Sqrt((1 + N5SIG ^ 2) * (1 + TAU4 ^ 2)) - N5SIG * TAU4
        MDFTAU4 = Esfa5 / (D5SIG * (1 - ECC ^ 2) * Math.Sqrt(1 + TAU4 ^ 2) / (1 + (1 - ECC ^ 2) * TAU4 ^ 2))

        'QUINTO GRAU
        TAU5 = TAU4 - MDFTAU4
        N5SIG = ModXSGL.Sinh(ECC * (ATanH(ECC * TAU5 / Math.Sqrt(1 + TAU5 ^ 2))))
        Esfa5 = TAU5 * Math.Sqrt(1 + N5SIG ^ 2) - N5SIG * Math.Sqrt(1 + TAU5 ^ 2) - cte
        D5SIG = Math.Sqrt((1 + N5SIG ^ 2) * (1 + TAU5 ^ 2)) - N5SIG * TAU5
        MDFTAU5 = Esfa5 / (D5SIG * (1 - ECC ^ 2) * Math.Sqrt(1 + TAU5 ^ 2) / (1 + (1 - ECC ^ 2) * TAU5 ^ 2))

        'SEXTO GRAU
        TAU6 = TAU5 - MDFTAU5
        N5SIG = ModXSGL.Sinh(ECC * (ATanH(ECC * TAU6 / Math.Sqrt(1 + TAU6 ^ 2))))
        Esfa5 = TAU6 * Math.Sqrt(1 + N5SIG ^ 2) - N5SIG * Math.Sqrt(1 + TAU6 ^ 2) - cte
        D5SIG = Math.Sqrt((1 + N5SIG ^ 2) * (1 + TAU6 ^ 2)) - N5SIG * TAU6
        MDFTAU6 = Esfa5 / (D5SIG * (1 - ECC ^ 2) * Math.Sqrt(1 + TAU6 ^ 2) / (1 + (1 - ECC ^ 2) * TAU6 ^ 2))

        'SETIMO GRAU
        Dim TAU7 As Double
        TAU7 = TAU6 - MDFTAU6
        N5SIG = ModXSGL.Sinh(ECC * (ATanH(ECC * TAU7 / Math.Sqrt(1 + TAU7 ^ 2))))
        Esfa5 = TAU7 * Math.Sqrt(1 + N5SIG ^ 2) - N5SIG * Math.Sqrt(1 + TAU7 ^ 2) - cte
        D5SIG = Math.Sqrt((1 + N5SIG ^ 2) * (1 + TAU7 ^ 2)) - N5SIG * TAU7
        Dim MDFTAU7 As Double
        MDFTAU7 = Esfa5 / (D5SIG * (1 - ECC ^ 2) * Math.Sqrt(1 + TAU7 ^ 2) / (1 + (1 - ECC ^ 2) * TAU7 ^ 2))

        Dim TAU8 As Double
        TAU8 = TAU7 - MDFTAU7


        ' Converts the longitude difference to degrees; from here on every angle is in degrees.
        LONGDIF = LONGDIF * 180 / PI
        Dim L0 As Double
        ' Each L value is the latitude in degrees after one Newton step. Only L6, from the last
        ' step TAU8, feeds the output.
        L0 = Math.Atan(TAU2) * 180 / PI

        Dim L1 As Double
        L1 = Math.Atan(TAU3) * 180 / PI
        Dim L2 As Double
        L2 = Math.Atan(TAU4) * 180 / PI
        Dim L3 As Double
        L3 = Math.Atan(TAU5) * 180 / PI
        Dim L4 As Double
        L4 = Math.Atan(TAU6) * 180 / PI
        Dim L5 As Double
        L5 = Math.Atan(TAU7) * 180 / PI
        Dim L6 As Double
        L6 = Math.Atan(TAU8) * 180 / PI


        'End ProjToGeodeticToDMSeconds

        'Write_the_Output_Data
        Dim LNG0 As Double
        ' The absolute value drops any sign, and the hemisphere alone sets the sign of the
        ' latitude.
        LNG0 = Math.Abs(L6)

        Dim LtaG As Double
        Dim LoN As Double

        If HEMISFERIO = 1 Then
            LtaG = LNG0
        Else
            LtaG = LNG0 * (-1)
        End If

        ' Example: ComboBox4 = 45 becomes -45, and with LONGDIF = 0.75 the result is LoN = -44.25.
        LoN = (FUSOUTMM + LONGDIF)

        Dim ABSLTAG As Double
        ABSLTAG = Math.Abs(LONGDIF)

        Dim GRAUUTML As Integer
        Dim MINUTOSUTML As Integer
        Dim SEGUNDOSUTML As Double
        Dim GRSUTML As String
        ' Splits the latitude into degrees, minutes and seconds. Degrees are truncated toward zero
        ' and the sign is restored, so LtaG = -23.5 gives -23. Minutes are Fix(|60·(-0.5)|) = 30
        ' and seconds are (0.5 - 0.5)·3600 = 0.
        GRAUUTML = CInt(Fix(Math.Abs(LtaG))) * Math.Sign(LtaG)
        MINUTOSUTML = CInt(Fix(Math.Abs(60 * (LtaG - (GRAUUTML)))))
        SEGUNDOSUTML = (Math.Abs(LtaG - GRAUUTML) - (MINUTOSUTML / 60)) * 3600
        GRSUTML = GRAUUTML & "°" & MINUTOSUTML & "'" & SEGUNDOSUTML.ToString("F5") & Chr(34)

        Dim GRAU As Integer
        Dim MINUTOS As Integer
        Dim SEGUNDOS As Double
        Dim GRS As String

        ' The longitude degrees take their sign factor from the latitude L6, not from LoN, so a
        ' zero L6 makes GRAU 0.
        GRAU = CInt(Fix(LoN)) * Math.Sign(L6)
        MINUTOS = CInt(Fix(Math.Abs(60 * (LoN - (GRAU)))))
        SEGUNDOS = (Math.Abs(LoN - GRAU) - (MINUTOS / 60)) * 3600
        GRS = GRAU & "°" & MINUTOS & "'" & SEGUNDOS.ToString("F5") & Chr(34)


        ' The longitude is stored in decimal degrees unchanged, and the text versions below are
        ' built from this same value.
        VLOD = LoN
        Dim decimal_value As Double
        decimal_value = LoN

        Dim GRAU1 As String
        ' Degrees and minutes are written without sign. With LoN = -44.25, GRAU1 is "44" and Min1
        ' is Fix(-0.25·60) = -15, shown as "15".
        GRAU1 = Math.Abs(Fix(decimal_value))

        Dim Min1 As String
        Min1 = Format(Math.Abs(Fix((decimal_value - Fix(decimal_value)) * 60)), "00")

        Dim Sec1 As String
        Sec1 = ""
        ' Seconds are the remainder after minutes, times 60, shown with NCDG decimals from 0 to
        ' 12. Any other NCDG leaves Sec1 empty.
        If NCDG = 0 Then   'SEGUNDOS
            Sec1 = Format(Math.Abs(((((decimal_value - Fix(decimal_value)) * 60) - Fix(((decimal_value - Fix(decimal_value)) * 60))) * 60)), "00")
        End If
        If NCDG = 1 Then   'SEGUNDOS
            Sec1 = Format(Math.Abs(((((decimal_value - Fix(decimal_value)) * 60) - Fix(((decimal_value - Fix(decimal_value)) * 60))) * 60)), "00.0")
        End If
        If NCDG = 2 Then   'SEGUNDOS
            Sec1 = Format(Math.Abs(((((decimal_value - Fix(decimal_value)) * 60) - Fix(((decimal_value - Fix(decimal_value)) * 60))) * 60)), "00.00")
        End If
        If NCDG = 3 Then   'SEGUNDOS
            Sec1 = Format(Math.Abs(((((decimal_value - Fix(decimal_value)) * 60) - Fix(((decimal_value - Fix(decimal_value)) * 60))) * 60)), "00.000")
        End If
        If NCDG = 4 Then   'SEGUNDOS
            Sec1 = Format(Math.Abs(((((decimal_value - Fix(decimal_value)) * 60) - Fix(((decimal_value - Fix(decimal_value)) * 60))) * 60)), "00.0000")
        End If
        If NCDG = 5 Then   'SEGUNDOS
            Sec1 = Format(Math.Abs(((((decimal_value - Fix(decimal_value)) * 60) - Fix(((decimal_value - Fix(decimal_value)) * 60))) * 60)), "00.00000")
        End If
        If NCDG = 6 Then   'SEGUNDOS
            Sec1 = Format(Math.Abs(((((decimal_value - Fix(decimal_value)) * 60) - Fix(((decimal_value - Fix(decimal_value)) * 60))) * 60)), "00.000000")
        End If
        If NCDG = 7 Then   'SEGUNDOS
            Sec1 = Format(Math.Abs(((((decimal_value - Fix(decimal_value)) * 60) - Fix(((decimal_value - Fix(decimal_value)) * 60))) * 60)), "00.0000000")
        End If
        If NCDG = 8 Then   'SEGUNDOS
            Sec1 = Format(Math.Abs(((((decimal_value - Fix(decimal_value)) * 60) - Fix(((decimal_value - Fix(decimal_value)) * 60))) * 60)), "00.00000000")
        End If
        If NCDG = 9 Then   'SEGUNDOS
            Sec1 = Format(Math.Abs(((((decimal_value - Fix(decimal_value)) * 60) - Fix(((decimal_value - Fix(decimal_value)) * 60))) * 60)), "00.000000000")
        End If
        If NCDG = 10 Then   'SEGUNDOS
            Sec1 = Format(Math.Abs(((((decimal_value - Fix(decimal_value)) * 60) - Fix(((decimal_value - Fix(decimal_value)) * 60))) * 60)), "00.0000000000")
        End If
        If NCDG = 11 Then   'SEGUNDOS
            Sec1 = Format(Math.Abs(((((decimal_value - Fix(decimal_value)) * 60) - Fix(((decimal_value - Fix(decimal_value)) * 60))) * 60)), "00.00000000000")
        End If
        If NCDG = 12 Then   'SEGUNDOS
            Sec1 = Format(Math.Abs(((((decimal_value - Fix(decimal_value)) * 60) - Fix(((decimal_value - Fix(decimal_value)) * 60))) * 60)), "00.000000000000")
        End If

        ' The carry runs before the decimal separator is replaced, because Val inside it reads
        ' only a dot as the decimal separator. For example, 59.9996 s with NCDG = 3 formats as
        ' "60.000" and becomes "00.000" with one more minute.
        TRANSPORTA_SEGUNDOS(Sec1, Min1, GRAU1, "00")

        ' Output text always uses a comma as the decimal separator.
        Sec1 = Replace(Sec1, ".", ",")

        ' VLO always ends in W and VLODEC always starts with a minus, matching the always-west
        ' central meridian. VLOCM keeps the signed decimal value.
        VLO = GRAU1 & "°" & Min1 & "'" & Sec1 & Chr(34) & " W"
        VLODEC = "-" & GRAU1 & "°" & Min1 & "'" & Sec1 & Chr(34) & " "
        VLOCM = LoN
        'End Write_the_Output_Data


        'Write_the_Output_Data
        VLAD = LtaG
        ' The latitude text is built the same way as the longitude above, starting from the signed
        ' LtaG.
        decimal_value = LtaG

        Dim GRAU2 As String
        GRAU2 = Math.Abs(Fix(decimal_value))
        Dim Min2 As String
        Min2 = Format(Math.Abs(Fix((decimal_value - Fix(decimal_value)) * 60)), "00")
        Dim Sec2 As String
        Sec2 = ""
        If NCDG = 0 Then   'SEGUNDOS
            Sec2 = Format(Math.Abs(((((decimal_value - Fix(decimal_value)) * 60) - Fix(((decimal_value - Fix(decimal_value)) * 60))) * 60)), "00")
        End If
        If NCDG = 1 Then   'SEGUNDOS
            Sec2 = Format(Math.Abs(((((decimal_value - Fix(decimal_value)) * 60) - Fix(((decimal_value - Fix(decimal_value)) * 60))) * 60)), "00.0")
        End If
        If NCDG = 2 Then   'SEGUNDOS
            Sec2 = Format(Math.Abs(((((decimal_value - Fix(decimal_value)) * 60) - Fix(((decimal_value - Fix(decimal_value)) * 60))) * 60)), "00.00")
        End If
        If NCDG = 3 Then   'SEGUNDOS
            Sec2 = Format(Math.Abs(((((decimal_value - Fix(decimal_value)) * 60) - Fix(((decimal_value - Fix(decimal_value)) * 60))) * 60)), "00.000")
        End If
        If NCDG = 4 Then   'SEGUNDOS
            Sec2 = Format(Math.Abs(((((decimal_value - Fix(decimal_value)) * 60) - Fix(((decimal_value - Fix(decimal_value)) * 60))) * 60)), "00.0000")
        End If
        If NCDG = 5 Then   'SEGUNDOS
            Sec2 = Format(Math.Abs(((((decimal_value - Fix(decimal_value)) * 60) - Fix(((decimal_value - Fix(decimal_value)) * 60))) * 60)), "00.00000")
        End If
        If NCDG = 6 Then   'SEGUNDOS
            Sec2 = Format(Math.Abs(((((decimal_value - Fix(decimal_value)) * 60) - Fix(((decimal_value - Fix(decimal_value)) * 60))) * 60)), "00.000000")
        End If
        If NCDG = 7 Then   'SEGUNDOS
            Sec2 = Format(Math.Abs(((((decimal_value - Fix(decimal_value)) * 60) - Fix(((decimal_value - Fix(decimal_value)) * 60))) * 60)), "00.0000000")
        End If
        If NCDG = 8 Then   'SEGUNDOS
            Sec2 = Format(Math.Abs(((((decimal_value - Fix(decimal_value)) * 60) - Fix(((decimal_value - Fix(decimal_value)) * 60))) * 60)), "00.00000000")
        End If
        If NCDG = 9 Then   'SEGUNDOS
            Sec2 = Format(Math.Abs(((((decimal_value - Fix(decimal_value)) * 60) - Fix(((decimal_value - Fix(decimal_value)) * 60))) * 60)), "00.000000000")
        End If
        If NCDG = 10 Then   'SEGUNDOS
            Sec2 = Format(Math.Abs(((((decimal_value - Fix(decimal_value)) * 60) - Fix(((decimal_value - Fix(decimal_value)) * 60))) * 60)), "00.0000000000")
        End If
        If NCDG = 11 Then   'SEGUNDOS
            Sec2 = Format(Math.Abs(((((decimal_value - Fix(decimal_value)) * 60) - Fix(((decimal_value - Fix(decimal_value)) * 60))) * 60)), "00.00000000000")
        End If
        If NCDG = 12 Then   'SEGUNDOS
            Sec2 = Format(Math.Abs(((((decimal_value - Fix(decimal_value)) * 60) - Fix(((decimal_value - Fix(decimal_value)) * 60))) * 60)), "00.000000000000")
        End If

        TRANSPORTA_SEGUNDOS(Sec2, Min2, GRAU2, "00")

        Sec2 = Replace(Sec2, ".", ",")

        ' VLA carries the hemisphere letter from ComboBox3. VLADEC instead gets a minus only when
        ' LtaG is negative, which happens when HEMISFERIO is not 1 and the latitude is not zero.
        VLA = GRAU2 & "°" & Min2 & "'" & Sec2 & Chr(34) & " " & ComboBox3.Text
        Dim CSINAL As String
        CSINAL = ""
        If decimal_value < 0 Then
            CSINAL = "-"
        End If
        VLADEC = CSINAL & GRAU2 & "°" & Min2 & "'" & Sec2 & Chr(34) & " "
        VLACM = LtaG

        'End Write_the_Output_Data

    End Sub
    ''' <summary>
    ''' Inverse hyperbolic tangent from the log identity, valid for |value| &lt; 1. CONVERTE_UTMGEO
    ''' only passes e·tau/sqrt(1+tau²), whose magnitude stays below e, which is less than 1.
    ''' </summary>
    Function ATanH(ByVal value As Double) As Double
        'This function is the inverse hyperbolic tangent function
        ATanH = Math.Log((1 + value) / (1 - value)) / 2
    End Function

    ''' <summary>
    ''' Seconds text that rounded up to 60 ("60", "60.000") starts again at 0 and carries one
    ''' minute, written in FORMATO, and 60 minutes carry one degree.
    ''' </summary>
    Private Sub TRANSPORTA_SEGUNDOS(ByRef SEG As String, ByRef MINU As String, ByRef GRAU As String, ByVal FORMATO As String)
        ' Val of an empty string is 0, so empty seconds (NCDG outside 0 to 12) never carry. The
        ' comparison also expects a dot as the decimal separator.
        If Val(SEG) < 60 Then Exit Sub
        ' Only the first 6 is replaced, turning "60.000" into "00.000" while keeping the decimal
        ' places.
        SEG = Replace(SEG, "6", "0", 1, 1)
        MINU = Format(Val(MINU) + 1, FORMATO)
        ' At 60 the minutes wrap to "00" and a degree is added. GRAU becomes the plain number
        ' text, without padding.
        If Val(MINU) = 60 Then
            MINU = Format(0, FORMATO)
            GRAU = Val(GRAU) + 1
        End If
    End Sub

End Class
