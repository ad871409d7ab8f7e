' Converts UTM easting/northing into geographic coordinates and computes a point scale factor and
' meridian convergence, all as text in form-level fields. CONVERTE_UTMGEOX and
' CALCULA_FATOR_ESCALAX read VUTMX/VUTMY, the ellipsoid chosen by IDATUM and a meridian degree
' from ComboBox4. CALCULA_CONVERGENCIA_FATORDEESCALA starts instead from the decimal-degree fields
' VLACM/VLOCM. Both scale routines write VFATORESCALA, so whichever runs last decides its value.
' Option Compare Text makes the "N"/"S" checks on ComboBox3 case-insensitive.
Option Compare Text
Imports TD_Mgd

Imports BrxMgd
Imports Newtonsoft.Json
Imports System.Net.WebRequestMethods
Imports System.Web
Partial Public Class FormMEMORIALINCRA
    Inherits Form


    ''' <summary>
    ''' Inverts a southern-hemisphere UTM point by iterating for the footpoint latitude and adding
    ''' series corrections in arcseconds, then writes D°M'S" text to VLO/VLODEC and VLA/VLADEC.
    ''' </summary>
    Private Sub CONVERTE_UTMGEOX()
        Dim VX1 As Double
        Dim VY1 As Double
        Dim VDATUM As Integer
        VX1 = Val(VUTMX)
        VY1 = Val(VUTMY)
        ' Assigning to an Integer rounds the combo value to a whole meridian degree, which the
        ' longitude offset below is added to or subtracted from.
        VDATUM = Val(ComboBox4.Text) * 1
        Dim A As Double, F As Double, B As Double
        ' Semi-major axis A and inverse flattening F for the four ellipsoids selected by IDATUM;
        ' values 2 and 3 share A and differ only in F.
        If IDATUM = 0 Then
            A = 6378160
            F = 298.25000004
        End If
        If IDATUM = 1 Then
            A = 6378388
            F = 297.00074502
        End If
        If IDATUM = 2 Then
            A = 6378137
            F = 298.257223563
        End If
        If IDATUM = 3 Then
            A = 6378137
            F = 298.257222101
        End If
        ' B is the semi-minor axis; E and EL are the first and second eccentricities derived from
        ' A and B.
        B = A * (1 - 1 / F)
        Dim E As Double = Math.Sqrt(((A ^ 2) - (B ^ 2))) / A
        Dim EL As Double = Math.Sqrt(((A ^ 2) - (B ^ 2))) / B
        Dim K1 As Double
        Dim K2 As Double
        Dim K3 As Double
        Dim K4 As Double
        Dim K5 As Double
        ' K1..K5 are eccentricity series coefficients of meridian arc length; K6 is the arc of one
        ' degree of latitude, and K7..K11 are the amplitudes of the sin(2φ)…sin(10φ) terms.
        K1 = 1 + 3 / 4 * E ^ 2 + 45 / 64 * E ^ 4 + 175 / 256 * E ^ 6 + 11025 / 16384 * E ^ 8 + 43659 / 65536 * E ^ 10
        K2 = 3 / 4 * E ^ 2 + 15 / 16 * E ^ 4 + 525 / 512 * E ^ 6 + 2205 / 2048 * E ^ 8 + 72765 / 65536 * E ^ 10
        K3 = 15 / 64 * E ^ 4 + 105 / 256 * E ^ 6 + 2205 / 4096 * E ^ 8 + 10395 / 16384 * E ^ 10
        K4 = 35 / 512 * E ^ 6 + 315 / 2048 * E ^ 8 + 31185 / 131072 * E ^ 10
        K5 = 315 / 16384 * E ^ 8 + 3465 / 65536 * E ^ 10
        Dim K6 As Double = K1 * A * (1 - E ^ 2) * PI / 180
        Dim K7 As Double = K2 * A * (1 - E ^ 2) / 2
        Dim K8 As Double = K3 * A * (1 - E ^ 2) / 4
        Dim K9 As Double = K4 * A * (1 - E ^ 2) / 6
        Dim K10 As Double = K5 * A * (1 - E ^ 2) / 8
        Dim K11 As Double = (((639 / 131072 * E ^ 10) * A * (1 - E ^ 2)) / 10)
        Dim COR As Double
        ' COR is the distance from the 500000 m false easting in millions of metres, which keeps
        ' its powers in the series small; e.g. easting 320000 gives COR 0.18.
        Dim L0 As Double = Math.Abs(500000 - VX1)
        COR = 0.000001 * L0
        ' Distance south of the equator from the 10,000,000 m false northing; dividing by 0.9996
        ' removes the central scale factor before the arc is inverted.
        Dim NTERLO As Double = (10000000 - VY1)
        ' The first guess assumes K6 metres per degree. Each later LAT line re-evaluates the arc
        ' terms at the previous estimate, giving seven fixed-point refinements; LAT8 is used from
        ' here on.
        Dim LAT1 As Double = ((NTERLO / 0.9996)) * 1 / K6
        Dim LAT2 As Double = (NTERLO / 0.9996 + K7 * Math.Sin(2 * RADIANOS(LAT1)) - K8 * Math.Sin(4 * RADIANOS(LAT1)) + K9 * Math.Sin(6 * RADIANOS(LAT1)) - K10 * Math.Sin(8 * RADIANOS(LAT1)) + K11 * Math.Sin(10 * RADIANOS(LAT1))) / K6
        Dim LAT3 As Double = (NTERLO / 0.9996 + K7 * Math.Sin(2 * RADIANOS(LAT2)) - K8 * Math.Sin(4 * RADIANOS(LAT2)) + K9 * Math.Sin(6 * RADIANOS(LAT2)) - K10 * Math.Sin(8 * RADIANOS(LAT2)) + K11 * Math.Sin(10 * RADIANOS(LAT2))) / K6
        Dim LAT4 As Double = (NTERLO / 0.9996 + K7 * Math.Sin(2 * RADIANOS(LAT3)) - K8 * Math.Sin(4 * RADIANOS(LAT3)) + K9 * Math.Sin(6 * RADIANOS(LAT3)) - K10 * Math.Sin(8 * RADIANOS(LAT3)) + K11 * Math.Sin(10 * RADIANOS(LAT3))) / K6
        Dim LAT5 As Double = (NTERLO / 0.9996 + K7 * Math.Sin(2 * RADIANOS(LAT4)) - K8 * Math.Sin(4 * RADIANOS(LAT4)) + K9 * Math.Sin(6 * RADIANOS(LAT4)) - K10 * Math.Sin(8 * RADIANOS(LAT4)) + K11 * Math.Sin(10 * RADIANOS(LAT4))) / K6
        Dim LAT6 As Double = (NTERLO / 0.9996 + K7 * Math.Sin(2 * RADIANOS(LAT5)) - K8 * Math.Sin(4 * RADIANOS(LAT5)) + K9 * Math.Sin(6 * RADIANOS(LAT5)) - K10 * Math.Sin(8 * RADIANOS(LAT5)) + K11 * Math.Sin(10 * RADIANOS(LAT5))) / K6
        Dim LAT7 As Double = (NTERLO / 0.9996 + K7 * Math.Sin(2 * RADIANOS(LAT6)) - K8 * Math.Sin(4 * RADIANOS(LAT6)) + K9 * Math.Sin(6 * RADIANOS(LAT6)) - K10 * Math.Sin(8 * RADIANOS(LAT6)) + K11 * Math.Sin(10 * RADIANOS(LAT6))) / K6
        Dim LAT8 As Double = (NTERLO / 0.9996 + K7 * Math.Sin(2 * RADIANOS(LAT7)) - K8 * Math.Sin(4 * RADIANOS(LAT7)) + K9 * Math.Sin(6 * RADIANOS(LAT7)) - K10 * Math.Sin(8 * RADIANOS(LAT7)) + K11 * Math.Sin(10 * RADIANOS(LAT7))) / K6

        ' NLAT is the prime-vertical radius of curvature at the footpoint latitude.
        Dim NLAT As Double = A / Math.Sqrt(1 - E ^ 2 * Math.Sin(RADIANOS(LAT8)) ^ 2)
        Dim RES As Double
        ' Dividing by sin of one arcsecond turns the radian series terms into arcseconds.
        Dim SENIT As Double = Math.Sin(RADIANOS(1 / 3600))
        Dim LAT As Double = LAT8 * PI / 180
        Dim L2 As Double
        ' The trailing constants are powers of 10^6/0.9996, undoing both the million-metre scaling
        ' of COR and the 0.9996 factor; L3, L5 and L7 are latitude corrections in arcseconds.
        L2 = Math.Tan(LAT) / (2 * NLAT ^ 2 * SENIT) * (1 + (EL ^ 2) * Math.Cos(LAT) ^ 2) * 1.000800480256128 * 10 ^ 12
        Dim L3 As Double = L2 * COR ^ 2
        Dim L4 As Double = Math.Tan(LAT) / (24 * NLAT ^ 4 * SENIT) * (5 + 3 * Math.Tan(LAT) ^ 2 + 6 * (EL ^ 2) * Math.Cos(LAT) ^ 2 - 6 * (EL ^ 2) * Math.Sin(LAT) ^ 2 - 3 * (EL ^ 4) * Math.Cos(LAT) ^ 4 - 9 * (EL ^ 4) * Math.Cos(LAT) ^ 2 * Math.Sin(LAT) ^ 2) * 1.0016016012808964 * 10 ^ 24
        Dim L5 As Double = L4 * COR ^ 4
        Dim L6 As Double = Math.Tan(LAT) / (720 * NLAT ^ 6 * SENIT) * (61 + 90 * Math.Tan(LAT) ^ 2 + 45 * Math.Tan(LAT) ^ 4 + 107 * (EL ^ 2) * Math.Cos(LAT) ^ 2 - 162 * (EL ^ 2) * Math.Sin(LAT) ^ 2 - 45 * (EL ^ 2) * Math.Tan(LAT) ^ 2 * Math.Sin(LAT) ^ 2) * 1.0024033635872278 * 10 ^ 36
        Dim L7 As Double = L6 * COR ^ 6
        ' L9, L11 and L13 combine with alternating signs into DSEG, the longitude offset from the
        ' meridian in arcseconds.
        Dim L8 As Double = 1 / Math.Cos(LAT) / (NLAT * SENIT) * 1000400.1600640255
        Dim L9 As Double = L8 * COR
        Dim L10 As Double = ((1 / (Math.Cos(LAT) * 6 * NLAT ^ 3 * SENIT) * (1 + 2 * Math.Tan(LAT) ^ 2 + (EL ^ 2) * Math.Cos(LAT) ^ 2) * 1.001200960640384E+18))
        Dim L11 As Double = L10 * COR ^ 3
        Dim L12 As Double = 1 / (Math.Cos(LAT) * 120 * NLAT ^ 5 * SENIT) * (5 + 28 * Math.Tan(LAT) ^ 2 + 24 * Math.Tan(LAT) ^ 4 + 6 * (EL ^ 2) * Math.Cos(LAT) ^ 2 + 8 * EL ^ 2 * Math.Sin(LAT) ^ 2) * 1.0020024022417931E+30
        Dim L13 As Double = L12 * COR ^ 5
        Dim DSEG As Double = L9 - L11 + L13
        Dim R1 As Double
        Dim L14 As Double = Math.Tan(LAT) / NLAT / SENIT * 1000000 / 0.9996
        Dim L15 As Double = L14 * COR
        Dim L16 As Double = Math.Tan(LAT) / (3 * NLAT ^ 3 * SENIT) * (1 + Math.Tan(LAT) ^ 2 - (EL ^ 2) * Math.Cos(LAT) ^ 2 - 2 * (EL ^ 4) * Math.Cos(LAT) ^ 4) * 10 ^ 18 / 0.9988004799360002
        Dim L17 As Double = L16 * COR ^ 3
        Dim L18 As Double = Math.Tan(LAT) / 15 / NLAT ^ 5 / SENIT * (2 + 5 * Math.Tan(LAT) ^ 2 + 3 * Math.Tan(LAT) ^ 4) * 10 ^ 30 / 0.9980015993601282
        Dim L19 As Double = L18 * COR ^ 5
        Dim R2 As Double
        If VX1 > 500000 Then
            R2 = ((L15 - L17 + L19) / 3600) * -1
        Else
            R2 = (L15 - L17 + L19) / 3600
        End If

        ' East of the false easting the offset is subtracted and west of it added, so with the W
        ' suffix the ComboBox4 value acts as a westward degree count.
        If VX1 > 500000 Then
            R1 = VDATUM - DSEG / 3600
        Else
            R1 = VDATUM + DSEG / 3600
        End If

        ' Fix and Abs split R1 into unsigned degrees, minutes and seconds; e.g. R1 = -45.5125
        ' gives 45, 30 and 45.000, printed as 45°30'45,000" W.
        Dim VLATG = Math.Abs(Fix(R1))
        Dim VLATMIN = Math.Abs(Fix((R1 - Fix(R1)) * 60))
        Dim VLATS = Format(Math.Abs(((((R1 - (Fix(R1))) * 60)) - Fix(((R1 - (Fix(R1))) * 60))) * 60), "00.000")
        ' Forces a decimal comma in the seconds whatever separator Format produced.
        VLATS = Replace(VLATS, ".", ",")
        VLO = VLATG & "°" & VLATMIN & "'" & VLATS & Chr(34) & " W"
        VLODEC = VLATG & "°" & VLATMIN & "'" & VLATS & Chr(34) & " "

        Dim LON1 As Double
        ' Latitude is the footpoint latitude minus the alternating arcsecond corrections; it is
        ' split the same way and paired with the S suffix.
        LON1 = LAT8 - L3 / 3600 + L5 / 3600 - (L7 / 3600)
        Dim VLONGG = Math.Abs(Fix(LON1))
        Dim VLONGMIN = Math.Abs(Fix((LON1 - Fix(LON1)) * 60))
        Dim VLONGS = Format(Math.Abs(((((LON1 - (Fix(LON1))) * 60)) - Fix(((LON1 - (Fix(LON1))) * 60))) * 60), "00.000")
        VLONGS = Replace(VLONGS, ".", ",")
        VLA = VLONGG & "°" & VLONGMIN & "'" & VLONGS & Chr(34) & " S"
        VLADEC = VLONGG & "°" & VLONGMIN & "'" & VLONGS & Chr(34) & " "
    End Sub
    ''' <summary>
    ''' Computes the point scale factor at VUTMX/VUTMY with a closed-form inverse Transverse
    ''' Mercator series and stores it with eight decimals; it also resets the shared PI.
    ''' </summary>
    Private Sub CALCULA_FATOR_ESCALAX()
        Dim A As Double, F As Double, B As Double
        Dim VLA As Double
        Dim VLO As Double
        Dim VX1 As Double
        Dim VY1 As Double
        Dim VDATUM As Double
        PI = 3.14159265358979
        If IDATUM = 0 Then
            A = 6378160
        End If
        If IDATUM = 1 Then
            A = 6378388
        End If
        If IDATUM = 2 Then
            A = 6378137
        End If
        If IDATUM = 3 Then
            A = 6378137
        End If

        ' FP2 is 1/298.25 for IDATUM 0; the other datums take theirs from their semi-minor axes.
        Dim FP2 = 0.003352891869237217
        If IDATUM = 1 Then FP2 = (A - 6356911.94612795) / A
        If IDATUM = 2 Then FP2 = (A - 6356752.31424518) / A
        If IDATUM = 3 Then FP2 = (A - 6356752.31) / A

        VX1 = Val(VUTMX)
        VY1 = Val(VUTMY)
        VDATUM = (Val(ComboBox4.Text) * -1)

        Dim N = 10000000
        ' A northern-hemisphere northing has no false northing.
        If ComboBox3.Text = "N" Then N = 0
        Dim es = 500000
        Dim K0 = 0.9996
        ' ((2/f)−1)^−1 simplifies to f/(2−f), the third flattening; a0, a0C, A2 and FA are series
        ' coefficients built from it.
        Dim N2 = ((2 / FP2) - 1) ^ -1
        Dim a0 = 1 + (3 * N2 * (-1 + ((7 / 4) * N2 * (1 - (N2 / 0.79)))))
        Dim a0C = 1 - a0 + (4 * (10 ^ -10))
        Dim A2 = 3 * N2 * (1 - (N2 / 0.269))
        Dim FA = 1.88 * A2

        ' FN is the rectifying latitude in radians from the northing above the false northing; FF1
        ' refines it to the footpoint latitude.
        Dim FN = (VY1 - N) * (1 - FP2) / (K0 * a0 * A)
        Dim FC = (Math.Cos(FN)) ^ 2
        Dim FF1 = FN + (a0C * FC * Math.Tan(FN) * (1 + (A2 * FC * (1 + (FA * FC)))))
        Dim FF1T = Math.Tan(FF1)
        Dim FF1T2 = FF1T ^ 2
        ' FF2 is e² = 2f − f², FF2s the second eccentricity squared, and FF7 = e'²cos²φ at the
        ' footpoint.
        Dim FF2 = (2 * FP2) - (FP2 ^ 2)
        Dim FF2s = FF2 / (1 - (FF2))
        Dim FF7 = FF2s * (Math.Cos(FF1)) ^ 2
        Dim FR2 = Math.Sqrt(1 + FF7)
        ' FN2 is the easting offset normalised by A and K0; FN3 turns it into the longitude
        ' difference in radians.
        Dim FN2 = FR2 * (1 - FP2) * (VX1 - es) / (A * K0)
        Dim FN2s = FN2 ^ 2
        Dim FL1 = (FF1T * FN2s / 2)
        Dim FFR1 = FF1T2 * (1 - (FF7 * (2 + (3 * FF7)))) + (FF7 * (2 - FF7))
        Dim FFR2 = 4 + (3 * FF1T2) * (2 + FF1T2)
        Dim FL2s = (FL1 * (-1 - FF7 + (FN2s / 12) * (5 + (3 * FFR1) - ((FN2s / 2) * FFR2))))

        Dim FI1 = 1 + (2 * FF1T2) + FF7 - (((FN2s / 20)) * (5.5 + (4 * FF1T2) * (7 + (6 * FF1T2))))
        Dim FN3 = FN2 / Math.Cos(FF1) * (1 - (FN2s / 6) * (FI1))

        Dim FL = (FF1 + FL2s)

        Dim SENL = Math.Sin(FL)
        Dim COSS = Math.Cos(FL)
        Dim FLO = ((PI * VDATUM) / 180) + (FN3)
        Dim Fla = FN3 * SENL + (((FN3 ^ 3) / 3) * (SENL * COSS ^ 2) * (1 + (3 * FF7) + (2 * FF7 ^ 2)) + ((FN3 ^ 5) / 15) * (SENL * COSS ^ 4) * (2 - FF1T2))
        ' K0 times a series in (Δλ·cosφ)²; on the central meridian FN3 is 0, so FX1 is exactly
        ' 0.9996.
        Dim FX1 = K0 * (1 + ((FN3 ^ 2 * COSS ^ 2) / 2) * (1 + FF7) + ((FN3 ^ 4 * COSS ^ 4) / 24) * (5 - (4 * FF1T2) + (14 * FF7) + (13 * FF7 ^ 2) - (28 * FF1T2 * FF7) + (4 * FF7 ^ 3) - (48 * FF1T2 * FF7 ^ 2) - (24 * FF1T2 * FF7 ^ 3)) + ((FN3 ^ 6 * COSS ^ 6) / 720) * (61 - (148 * FF1T2) + (16 * FF1T2 ^ 2)))
        Dim FRE1 = 1 + FF7 + ((FN3 ^ 2 * COSS ^ 2) / 12) * (5 - (4 * FF1T2) + (42 * FF7) + 13 * (FF7 ^ 2))
        Dim y1 = K0 * (1 + ((FN3 ^ 2 * COSS ^ 2) / 2) * FRE1)

        Dim fatorescala = FX1 - y1
        VFATORESCALA = Format(FX1, "#0.00000000")

    End Sub
    ''' <summary>
    ''' From VLACM and VLOCM, derives meridian convergence as a signed D°M'S" string in VCM and a
    ''' spherical scale factor in VFATORESCALA.
    ''' </summary>
    Private Sub CALCULA_CONVERGENCIA_FATORDEESCALA()
        Dim VLA As Double
        Dim VLO As Double
        Dim VX1 As Double
        Dim VY1 As Double
        Dim VDATUM As Integer

        Dim VLATG As String
        Dim VLATMIN As String
        Dim VLATS As String


        Dim VLONGG As String
        Dim VLONGMIN As String
        Dim VLONGS As String
        Dim RLATS As String
        Dim RLONGS As String
        Dim RLATSDEC As String
        Dim RLONGSDEC As String
        Dim LATGO As String
        Dim LATGOM As String
        Dim LONGG As String
        Dim LONGGM As String
        Dim SINAL As Double
        Dim SINALX As Double
        Dim SINALL As Double
        Dim SINALLX As Double
        Dim AJUSTE As Double
        Dim AJUSTE1 As Double
        Dim K As Double
        Dim K1 As Double
        Dim K2 As Double
        Dim K3 As Double
        Dim K4 As Double
        Dim K5 As Double
        Dim K6 As Double
        Dim K7 As Double
        Dim K8 As Double
        Dim K9 As Double
        Dim K10 As Double
        Dim K11 As Double
        Dim K12 As Double
        Dim RCONVERTE As String
        VLA = VLACM
        VLATG = Math.Abs(Fix(VLA))
        VLATMIN = Math.Abs(Fix((VLA - Fix(VLA)) * 60))
        VLATS = Format(Math.Abs(((((VLA - (Fix(VLA))) * 60)) - Fix(((VLA - (Fix(VLA))) * 60))) * 60), "00.00000")

        LATGO = VLATG
        LATGOM = VLATMIN.ToString().PadLeft(2, "0")
        RLATS = Fix(Val(VLATS)).ToString().PadLeft(2, "0")
        RCONVERTE = Val(VLATS).ToString()
        RLATSDEC = Fix((Val(RCONVERTE) - Fix(Val(RLATS))) * 100000).ToString().PadLeft(5, "0")
        VLO = VLOCM
        VLONGG = Math.Abs(Fix(VLO))
        VLONGMIN = Math.Abs(Fix((VLO - Fix(VLO)) * 60))
        VLONGS = Format(Math.Abs(((((VLO - (Fix(VLO))) * 60)) - Fix(((VLO - (Fix(VLO))) * 60))) * 60), "00.00000")

        LONGG = VLONGG
        LONGGM = VLONGMIN.ToString().PadLeft(2, "0")
        RLONGS = Fix(Val(VLONGS)).ToString().PadLeft(2, "0")
        RCONVERTE = Val(VLONGS).ToString()
        RLONGSDEC = Fix((Val(RCONVERTE) - Fix(Val(RLONGS))) * 100000).ToString().PadLeft(5, "0")

        ' Packs degrees before the point and minutes, seconds and a five-digit fraction after it;
        ' e.g. 23°30'00.00000" becomes 23.3.
        Dim xVLA = Val(LATGO & "." & LATGOM & RLATS & RLATSDEC)
        Dim xVLO = Val(LONGG & "." & LONGGM & RLONGS & RLONGSDEC)

        ' Longitude is always made negative, as west; only latitude follows the N/S choice in
        ' ComboBox3.
        If "W" = "W" Then
            xVLO = xVLO * -1
        End If
        If "W" = "E" Then
            xVLO = xVLO
        End If
        If ComboBox3.Text = "N" Then
            xVLA = xVLA
        End If
        If ComboBox3.Text = "S" Then
            xVLA = xVLA * -1
        End If

        ' Unpacks without the sign into degrees K, minutes K2 and seconds K3. Rounding K1 before
        ' Int keeps 29.9999999 from losing a minute; e.g. 23.3 gives K2 = 30, K3 ≈ 0, VLAT = 23.5.
        SINALX = Math.Sign(xVLA)
        AJUSTE = (xVLA * SINALX)
        K = Int(AJUSTE)
        K1 = (AJUSTE - K) * 100
        K2 = Int(Math.Round(K1, 6))
        K3 = (K1 - K2) * 100

        SINALL = Math.Sign(xVLO)
        AJUSTE1 = (xVLO * SINALL)
        K4 = Int(AJUSTE1)
        K5 = (AJUSTE1 - K4) * 100
        K6 = Int(Math.Round(K5, 6))
        K7 = (K5 - K6) * 100

        Dim VLAT As Double = (K + (K2 / 60) + (K3 / 3600)) * SINALX
        Dim VLongI As Double = (K4 + (K6 / 60) + (K7 / 3600)) * SINALL
        ' Central meridian of the 6° zone holding the longitude; e.g. -47.2 gives Int(-7.87) = -8,
        ' so -48 + 3 = -45.
        Dim VMER As Integer = Int(VLongI / 6) * 6 + 3
        Dim VFUS As Integer = Int(VMER / 6) + 31
        Dim VMERO As Integer = VMER
        Dim VFUSO As Integer = Int(VMERO / 6) + 31

        Dim K0 = 0.9996
        Dim VDELTAL = VLAT
        Dim ES As Double = 1
        ' Spherical scale factor K0 / sqrt(1 − (cosφ·sinΔλ)²), with ES fixed at 1. It equals K0 on
        ' the central meridian and grows away from it.
        Dim VBSLAT As Double = K0 / (Math.Sqrt((ES - ((Math.Cos(RADIANOS(VDELTAL))) * (Math.Sin(RADIANOS(VLongI - VMERO)))) ^ 2)))
        Dim VDELTAMERO As Double = (VLongI - VMERO)
        ' Convergence approximated as Δλ·sinφ in degrees; its sign is kept apart because the
        ' degree, minute and second parts are taken as absolute values.
        Dim VDMx As Double = VDELTAMERO * Math.Sin(RADIANOS(VDELTAL))
        Dim VSINAL As String, VMX As Double, VG As String, Vm As String, VS As String, VSEGUNDO As Double
        If VDMx < 0 Then
            VSINAL = "-"
        Else
            VSINAL = "+"
        End If

        VMX = VDMx
        VG = Math.Abs(Fix(VMX))
        Vm = Math.Abs(Fix((VMX - Fix(VMX)) * 60))
        VS = Format(Math.Abs(((((VMX - (Fix(VMX))) * 60)) - Fix(((VMX - (Fix(VMX))) * 60))) * 60), "00.000")
        ' TRANSPORTA_SEGUNDOS receives the seconds, minutes and degrees strings before they are
        ' joined into VCM.
        TRANSPORTA_SEGUNDOS(VS, Vm, VG, "0")
        VCM = VSINAL & VG & "°" & Vm & "'" & VS & Chr(34) & " "
        VFATORESCALA = Format(VBSLAT, "#0.00000000")

    End Sub
    ''' <summary>
    ''' VSXNFONTE follows the picked item; the TextChanged handler below also makes it follow typed
    ''' text.
    ''' </summary>
    Private Sub ComboBox8_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox8.SelectedIndexChanged
        VSXNFONTE = ComboBox8.SelectedItem.ToString
    End Sub


    ''''''ajuste em modo texto
    Private Sub ComboBox8_TextChanged(sender As Object, e As EventArgs) Handles ComboBox8.TextChanged
        VSXNFONTE = ComboBox8.Text

    End Sub

    ''' <summary>
    ''' Stops if VERIFICADADOSX sets XFLAGVERIFICA. Otherwise XTIPO is set to 88 before GR_VAR_REGX
    ''' runs, and the form is then closed through FECHARFORM.
    ''' </summary>
    Private Sub CMDMRIDIGITAL_Click(sender As Object, e As EventArgs) Handles CMDMRIDIGITAL.Click
        VERIFICADADOSX()
        If XFLAGVERIFICA = True Then
            Exit Sub
        End If
        XTIPO = 88
        GR_VAR_REGX()
        FECHARFORM()
    End Sub


End Class
