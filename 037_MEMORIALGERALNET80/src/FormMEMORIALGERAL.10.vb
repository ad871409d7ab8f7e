' Converts UTM easting and northing held in VUTMX and VUTMY into geographic latitude and
' longitude, then writes the results into shared form fields: VLO and VLA as text, VLODEC and
' VLADEC as signed text, and VLOCM, VLACM, VLOD and VLAD as numbers. CONVERTEUTMGEO uses a
' series-based inverse with Newton refinement, and takes its settings from IDATUM, ComboBox3,
' ComboBox4, NCDC and NCDG. CONVERTEUTMGEOX uses a shorter closed-form approximation for the
' southern hemisphere, with its central meridian taken from XMC. Callers must set these shared
' values before calling. ATanH serves the Newton steps, and TRANSPORTA_SEGUNDOS carries seconds
' that round up to 60. Option Compare Text makes string comparisons case-insensitive, so "n" and
' "s" in ComboBox3 also match.
Option Compare Text

Imports System.Globalization

Partial Public Class FormMEMORIALGERAL
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Before projecting, X and Y are rounded to NCDC decimals by formatting in en-US and reading
    ''' back with Val, which only understands "." as the decimal point; e.g. 123456.789 with NCDC 2
    ''' becomes 123456.79.
    ''' </summary>
    Private Sub CONVERTEUTMGEO()
        PI = 3.14159265358979

        Dim HFN20, ETA20, F0, A0, LAT0, KF0, K0, N0, NFN0, AL0, RA As Double
        Dim BET1, BET2, BET3, BET4, BET5, BET6, BET7 As Double
        Dim X, Y, XI, ETA, XI1, ETA1, RHO1, REQ1 As Double
        Dim TAU0, TAU1, TAU2, TAU3, TAU4, TAU5, TAU6, TAU7 As Double
        Dim SIG1, SIG2, SIG3, SIG4, SIG5, SIG6, SIG7 As Double
        Dim FT1, FT2, FT3, FT4, FT5, FT6, FT7 As Double
        Dim DT1, DT2, DT3, DT4, DT5, DT6, DT7 As Double
        Dim LAT1, LAT2, LAT3, LAT4, LAT5, LAT6, LAT7, LONG1, LONGR, LONGD, LONGDM, LATD, LATDM, LA As Double

        'UTM X-COORDINATE
        X = Val(Val(VUTMX).ToString("F" & NCDC, CultureInfo.CreateSpecificCulture("en-US")))

        'UTM Y-COORDINATE
        Y = Val(Val(VUTMY).ToString("F" & NCDC, CultureInfo.CreateSpecificCulture("en-US")))

        'MERIDIANO CENTRAL
        Dim MED As Integer = CInt(Val(ComboBox4.Text))

        ' The side is fixed to "W", so the central meridian from ComboBox4 is always negated; e.g.
        ' 51 becomes -51.
        Dim LADOMED As String = "W"
        If LADOMED = "W" Then MED = MED * (-1)
        If LADOMED = "E" Then MED = MED

        ' Any ComboBox3 text other than "N" leaves HEMISFERIO at 0 or -1, and both take the
        ' southern branches below.
        Dim HEMISFERIO As Integer
        If ComboBox3.Text = "N" Then HEMISFERIO = 1
        If ComboBox3.Text = "S" Then HEMISFERIO = -1

        'RADIUS OF REFERENCE ELLIPSOID
        If IDATUM = 0 Then
            ' Each IDATUM value sets the semi-major (HFN20) and semi-minor (ETA20) axes in metres;
            ' any value outside 0 to 3 leaves both at zero, and every later result becomes NaN.
            HFN20 = 6378160
            ETA20 = 6356774.71919531
        End If

        If IDATUM = 1 Then
            HFN20 = 6378388
            ETA20 = 6356911.94612795
        End If

        If IDATUM = 2 Then
            HFN20 = 6378137
            ETA20 = 6356752.31424518
        End If

        If IDATUM = 3 Then
            HFN20 = 6378137
            ETA20 = 6356752.31414036
        End If

        '*6.0 CALCULATIONS ON THE ELLIPSOID
        F0 = Math.Sqrt(1 - ((ETA20 / HFN20) ^ 2))
        ' F0 is the first eccentricity e = sqrt(1 - (b/a)^2); A0 holds the same value for
        ' iterations 2 to 7.
        A0 = F0

        '*1.3 LATITUD IN THE CENTRAL MERIDIAN
        LAT0 = 0

        '*1.4 SCALE FACTOR IN THE CENTRAL MERIDIAN
        KF0 = 0.9996
        K0 = KF0

        N0 = (1 - Math.Sqrt(1 - F0 * F0)) / (1 + Math.Sqrt(1 - F0 * F0))

        '*1.5 FALSE EAST
        NFN0 = 500000

        '*1.9 CONSTANT AL
        AL0 = (HFN20 - ETA20) / (HFN20 + ETA20)

        'RECTIFYING RADIUS
        RA = HFN20 / (1 + AL0) * (1 + (1 / 4) * (AL0 ^ 2) + (1 / 64) * (AL0 ^ 4) + (1 / 256) * (AL0 ^ 6) + (25 / 16384) * (AL0 ^ 8) + (49 / 65536) * (AL0 ^ 10))

        '*1.10 CONSTANT BETA
        BET1 = (1 / 2) * AL0 - (2 / 3) * (AL0 ^ 2) + (37 / 96) * (AL0 ^ 3) - (1 / 360) * (AL0 ^ 4) - (81 / 512) * (AL0 ^ 5) + (96199 / 604800) * (AL0 ^ 6) - (5406467 / 38707200) * (AL0 ^ 7) + (7944359 / 67737600) * (AL0 ^ 8) - (7378753979 / 97542144000) * (AL0 ^ 9) + (25123531261 / 804722688000) * (AL0 ^ 10)
        ' BET1 to BET7 are the inverse-series coefficients in powers of AL0, the third flattening
        ' (a-b)/(a+b); the XI1 and ETA1 series use them to reverse the projection, while RA, the
        ' rectifying radius, scales grid metres to radians.
        BET2 = (1 / 48) * (AL0 ^ 2) + (1 / 15) * (AL0 ^ 3) - (437 / 1440) * (AL0 ^ 4) + (46 / 105) * (AL0 ^ 5) - (1118711 / 3870720) * (AL0 ^ 6) + (51841 / 1209600) * (AL0 ^ 7) + (24749483 / 348364800) * (AL0 ^ 8) - (115295683 / 1397088000) * (AL0 ^ 9) + 0.10655334542825998 * (AL0 ^ 10)
        BET3 = (17 / 480) * (AL0 ^ 3) - (37 / 840) * (AL0 ^ 4) - (209 / 4480) * (AL0 ^ 5) + (5569 / 90720) * (AL0 ^ 6) + (9261899 / 58060800) * (AL0 ^ 7) - (6457463 / 17740800) * (AL0 ^ 8) + (2473691167 / 9289728000) * (AL0 ^ 9) - 0.04074740799829801 * (AL0 ^ 10)
        BET4 = (4397 / 161280) * (AL0 ^ 4) - (11 / 504) * (AL0 ^ 5) - (830251 / 7257600) * (AL0 ^ 6) + (466511 / 2494800) * (AL0 ^ 7) + (324154477 / 7664025600) * (AL0 ^ 8) - (937932223 / 3891888000) * (AL0 ^ 9) - 0.017036401873367607 * (AL0 ^ 10)
        BET5 = (4583 / 161280) * (AL0 ^ 5) - (108847 / 3991680) * (AL0 ^ 6) - (8005831 / 63866880) * (AL0 ^ 7) + (22894433 / 124540416) * (AL0 ^ 8) + (112731569449 / 557941063680) * (AL0 ^ 9) - 0.5153270518502853 * (AL0 ^ 10)
        BET6 = 0.03233083094085698 * (AL0 ^ 6) - 0.031533210231126894 * (AL0 ^ 7) - 0.17070029912733595 * (AL0 ^ 8) + 0.2501531511367821 * (AL0 ^ 9) + 0.3279611048084538 * (AL0 ^ 10)
        BET7 = 0.03973552796306703 * (AL0 ^ 7) - 0.03993272440972094 * (AL0 ^ 8) - 0.23917275861375797 * (AL0 ^ 9) + 0.34215442318796035 * (AL0 ^ 10)

        'NORMALIZED NORTHING AND EASTING
        If HEMISFERIO = 1 Then
            ' Northing over k0·RA gives the normalized ξ; Y = 0 gives ξ = 0, the equator.
            XI = Y / (K0 * RA)
        Else
            ' In the south, the northing is reflected about the 10,000,000 m false northing so
            ' that ξ comes out positive; LATDM restores the minus sign later.
            XI = (10000000 - Y) / (K0 * RA)
        End If

        ' Easting relative to the 500,000 m false easting; X = 500000 gives ETA = 0, a point on
        ' the central meridian.
        ETA = (X - NFN0) / (K0 * RA)

        ' ξ' and η' (XI1, ETA1) are found by subtracting the trigonometric series from ξ and η;
        ' they describe the point on the conformal sphere.
        XI1 = XI - ((BET1 * Math.Sin(2 * XI) * Math.Cosh(2 * ETA)) _
                        + (BET2 * Math.Sin(4 * XI) * Math.Cosh(4 * ETA)) _
                        + (BET3 * Math.Sin(6 * XI) * Math.Cosh(6 * ETA)) _
                        + (BET4 * Math.Sin(8 * XI) * Math.Cosh(8 * ETA)) _
                        + (BET5 * Math.Sin(10 * XI) * Math.Cosh(10 * ETA)) _
                        + (BET6 * Math.Sin(12 * XI) * Math.Cosh(12 * ETA)) _
                        + (BET7 * Math.Sin(14 * XI) * Math.Cosh(14 * ETA)))

        ETA1 = ETA - ((BET1 * Math.Cos(2 * XI) * Math.Sinh(2 * ETA)) _
                        + (BET2 * Math.Cos(4 * XI) * Math.Sinh(4 * ETA)) _
                        + (BET3 * Math.Cos(6 * XI) * Math.Sinh(6 * ETA)) _
                        + (BET4 * Math.Cos(8 * XI) * Math.Sinh(8 * ETA)) _
                        + (BET5 * Math.Cos(10 * XI) * Math.Sinh(10 * ETA)) _
                        + (BET6 * Math.Cos(12 * XI) * Math.Sinh(12 * ETA)) _
                        + (BET7 * Math.Cos(14 * XI) * Math.Sinh(14 * ETA)))

        ' RHO1 is τ', the tangent of the conformal latitude; with ETA1 = 0 it reduces to tan(XI1).
        RHO1 = Math.Sin(XI1) / Math.Sqrt(Math.Sinh(ETA1) ^ 2 + Math.Cos(XI1) ^ 2)

        ' Longitude offset from the central meridian in radians; ETA1 = 0 gives 0, so LONGD then
        ' equals MED.
        REQ1 = Math.Atan(Math.Sinh(ETA1) / Math.Cos(XI1))

        ' The conformal value seeds Newton's method for τ, the tangent of the geographic latitude.
        TAU0 = RHO1

        ' ITERATION 1
        SIG1 = Math.Sinh(F0 * ATanH(F0 * TAU0 / Math.Sqrt(1 + TAU0 ^ 2)))
        ' σ and FT1 evaluate τ' as a function of the current τ; FT1 is how far that is from RHO1.
        FT1 = TAU0 * Math.Sqrt(1 + SIG1 ^ 2) - SIG1 * Math.Sqrt(1 + TAU0 ^ 2) - RHO1
        ' DT1 is the derivative dτ'/dτ, in which sqrt((1+σ²)(1+τ²)) - στ equals sqrt(1+τ'²) for
        ' the current estimate.
        DT1 = (Math.Sqrt((1 + SIG1 ^ 2) * (1 + TAU0 ^ 2)) - SIG1 * TAU0) * (1 - F0 ^ 2) * Math.Sqrt(1 + TAU0 ^ 2) / (1 + (1 - F0 ^ 2) * TAU0 ^ 2)
        ' Newton step. The same step runs seven times in a fixed count, with no convergence test,
        ' and only TAU7 feeds the output.
        TAU1 = TAU0 - FT1 / DT1

        ' ITERATION 2
        SIG2 = Math.Sinh(A0 * ATanH(A0 * TAU1 / Math.Sqrt(1 + TAU1 ^ 2)))
        FT2 = TAU1 * Math.Sqrt(1 + SIG2 ^ 2) - SIG2 * Math.Sqrt(1 + TAU1 ^ 2) - RHO1
        DT2 = (Math.Sqrt((1 + SIG2 ^ 2) * (1 + TAU1 ^ 2)) - SIG2 * TAU1) * (1 - A0 ^ 2) * Math.Sqrt(1 + TAU1 ^ 2) / (1 + (1 - A0 ^ 2) * TAU1 ^ 2)
        TAU2 = TAU1 - FT2 / DT2

        ' ITERATION 3
        SIG3 = Math.Sinh(A0 * ATanH(A0 * TAU2 / Math.Sqrt(1 + TAU2 ^ 2)))
        FT3 = TAU2 * Math.Sqrt(1 + SIG3 ^ 2) - SIG3 * Math.Sqrt(1 + TAU2 ^ 2) - RHO1
        DT3 = (Math.Sqrt((1 + SIG3 ^ 2) * (1 + TAU2 ^ 2)) - SIG3 * TAU2) * (1 - A0 ^ 2) * Math.Sqrt(1 + TAU2 ^ 2) / (1 + (1 - A0 ^ 2) * TAU2 ^ 2)
        TAU3 = TAU2 - FT3 / DT3

        ' ITERATION 4
        SIG4 = Math.Sinh(A0 * ATanH(A0 * TAU3 / Math.Sqrt(1 + TAU3 ^ 2)))
        FT4 = TAU3 * Math.Sqrt(1 + SIG4 ^ 2) - SIG4 * Math.Sqrt(1 + TAU3 ^ 2) - RHO1
        DT4 = (Math.Sqrt((1 + SIG4 ^ 2) * (1 + TAU3 ^ 2)) - SIG4 * TAU3) * (1 - A0 ^ 2) * Math.Sqrt(1 + TAU3 ^ 2) / (1 + (1 - A0 ^ 2) * TAU3 ^ 2)
        TAU4 = TAU3 - FT4 / DT4

        ' ITERATION 5
        SIG5 = Math.Sinh(A0 * ATanH(A0 * TAU4 / Math.Sqrt(1 + TAU4 ^ 2)))
        FT5 = TAU4 * Math.Sqrt(1 + SIG5 ^ 2) - SIG5 * Math.Sqrt(1 + TAU4 ^ 2) - RHO1
        DT5 = (Math.Sqrt((1 + SIG5 ^ 2) * (1 + TAU4 ^ 2)) - SIG5 * TAU4) * (1 - A0 ^ 2) * Math.Sqrt(1 + TAU4 ^ 2) / (1 + (1 - A0 ^ 2) * TAU4 ^ 2)
        TAU5 = TAU4 - FT5 / DT5

        ' ITERATION 6
        SIG6 = Math.Sinh(A0 * ATanH(A0 * TAU5 / Math.Sqrt(1 + TAU5 ^ 2)))
        FT6 = TAU5 * Math.Sqrt(1 + SIG6 ^ 2) - SIG6 * Math.Sqrt(1 + TAU5 ^ 2) - RHO1
        DT6 = (Math.Sqrt((1 + SIG6 ^ 2) * (1 + TAU5 ^ 2)) - SIG6 * TAU5) * (1 - A0 ^ 2) * Math.Sqrt(1 + TAU5 ^ 2) / (1 + (1 - A0 ^ 2) * TAU5 ^ 2)
        TAU6 = TAU5 - FT6 / DT6

        ' ITERATION 7
        SIG7 = Math.Sinh(A0 * ATanH(A0 * TAU6 / Math.Sqrt(1 + TAU6 ^ 2)))
        FT7 = TAU6 * Math.Sqrt(1 + SIG7 ^ 2) - SIG7 * Math.Sqrt(1 + TAU6 ^ 2) - RHO1
        DT7 = (Math.Sqrt((1 + SIG7 ^ 2) * (1 + TAU6 ^ 2)) - SIG7 * TAU6) * (1 - A0 ^ 2) * Math.Sqrt(1 + TAU6 ^ 2) / (1 + (1 - A0 ^ 2) * TAU6 ^ 2)
        TAU7 = TAU6 - FT7 / DT7

        LONG1 = REQ1 * 180 / PI
        LAT1 = Math.Atan(TAU1) * 180 / PI
        LAT2 = Math.Atan(TAU2) * 180 / PI
        LAT3 = Math.Atan(TAU3) * 180 / PI
        LAT4 = Math.Atan(TAU4) * 180 / PI
        LAT5 = Math.Atan(TAU5) * 180 / PI
        LAT6 = Math.Atan(TAU6) * 180 / PI
        LAT7 = Math.Atan(TAU7) * 180 / PI

        ' The magnitude comes from TAU7, and the sign is set only by the hemisphere choice.
        LATD = Math.Abs(LAT7)
        If HEMISFERIO = 1 Then
            LATDM = LATD
        Else
            'Inverte Latitude
            LATDM = LATD * (-1)
        End If
        LONGR = LONG1
        ' The absolute longitude is the signed central meridian plus the offset; e.g. MED -51 and
        ' LONGR -1.2 give -52.2.
        LONGD = MED + LONGR

        LONGDM = Math.Abs(LONGR)

        Dim AUXSGN As String

        Dim GLA As Integer = CInt(Fix(Math.Abs(LATDM))) * Math.Sign(LATDM)
        Dim MLA As Integer = CInt(Fix(Math.Abs(60 * (LATDM - GLA))))
        Dim SLA As Double = 3600 * (Math.Abs(LATDM - GLA) - MLA / 60)
        Dim STRLA As String = GLA & "°" & MLA & "'" & SLA.ToString("F5") & Chr(34)

        Dim GLO As Integer = CInt(Fix(LONGD)) * Math.Sign(LAT7)
        Dim MLO As Integer = CInt(Fix(Math.Abs(60 * (LONGD - GLO))))
        Dim SLO As Double = 3600 * (Math.Abs(LONGD - GLO) - MLO / 60)
        Dim STRLO As String = GLO & "°" & MLO & "'" & SLO.ToString("F5") & Chr(34)

        ' LA is reused as the working angle, first for longitude and later for latitude.
        VLOD = LONGD
        LA = LONGD

        Dim CD As String
        Dim MINL As String
        Dim X2L As String = ""
        Dim SEGL As String
        ' The implicit conversion to String gives unsigned whole degrees and minutes; e.g. LA =
        ' -52.2 gives "52" and "12".
        CD = Math.Abs(Fix(LA))
        MINL = Math.Abs(Fix((LA - Fix(LA)) * 60))

        ' The leftover seconds are formatted with NCDG decimals (0 to 12); any other NCDG leaves
        ' X2L empty.
        If NCDG = 0 Then X2L = Format(Math.Abs(((LA - Fix(LA)) * 60 - (Fix((LA - Fix(LA)) * 60))) * 60), "00")
        If NCDG = 1 Then X2L = Format(Math.Abs(((LA - Fix(LA)) * 60 - (Fix((LA - Fix(LA)) * 60))) * 60), "00.0")
        If NCDG = 2 Then X2L = Format(Math.Abs(((LA - Fix(LA)) * 60 - (Fix((LA - Fix(LA)) * 60))) * 60), "00.00")
        If NCDG = 3 Then X2L = Format(Math.Abs(((LA - Fix(LA)) * 60 - (Fix((LA - Fix(LA)) * 60))) * 60), "00.000")
        If NCDG = 4 Then X2L = Format(Math.Abs(((LA - Fix(LA)) * 60 - (Fix((LA - Fix(LA)) * 60))) * 60), "00.0000")
        If NCDG = 5 Then X2L = Format(Math.Abs(((LA - Fix(LA)) * 60 - (Fix((LA - Fix(LA)) * 60))) * 60), "00.00000")
        If NCDG = 6 Then X2L = Format(Math.Abs(((LA - Fix(LA)) * 60 - (Fix((LA - Fix(LA)) * 60))) * 60), "00.000000")
        If NCDG = 7 Then X2L = Format(Math.Abs(((LA - Fix(LA)) * 60 - (Fix((LA - Fix(LA)) * 60))) * 60), "00.0000000")
        If NCDG = 8 Then X2L = Format(Math.Abs(((LA - Fix(LA)) * 60 - (Fix((LA - Fix(LA)) * 60))) * 60), "00.00000000")
        If NCDG = 9 Then X2L = Format(Math.Abs(((LA - Fix(LA)) * 60 - (Fix((LA - Fix(LA)) * 60))) * 60), "00.000000000")
        If NCDG = 10 Then X2L = Format(Math.Abs(((LA - Fix(LA)) * 60 - (Fix((LA - Fix(LA)) * 60))) * 60), "00.0000000000")
        If NCDG = 11 Then X2L = Format(Math.Abs(((LA - Fix(LA)) * 60 - (Fix((LA - Fix(LA)) * 60))) * 60), "00.00000000000")
        If NCDG = 12 Then X2L = Format(Math.Abs(((LA - Fix(LA)) * 60 - (Fix((LA - Fix(LA)) * 60))) * 60), "00.000000000000")
        ' This runs before the comma swap, so the carry reads Format's own output; e.g. seconds
        ' "60.000" with minutes "11" become "00.000" and "12".
        TRANSPORTA_SEGUNDOS(X2L, MINL, CD)

        ' The decimal point is written as a comma in the final text.
        SEGL = Replace(X2L, ".", ",")
        ' The longitude text always ends in " W", and VLODEC always starts with "-"; both take
        ' their size from the unsigned parts.
        VLO = CD & "°" & MINL & "'" & SEGL & Chr(34) & " W"

        VLODEC = "-" & CD & "°" & MINL & "'" & SEGL & Chr(34) & " "
        VLOCM = LONGD
        ' VLAD keeps the signed decimal latitude; LA now switches to latitude for the same degree,
        ' minute and second split.
        VLAD = LATDM
        LA = LATDM

        Dim CD2 As String
        Dim MINL2 As String
        Dim X2L2 As String = ""
        Dim SEGL2 As String
        CD2 = Math.Abs(Fix(LA))
        MINL2 = Math.Abs(Fix((LA - Fix(LA)) * 60))
        If NCDG = 0 Then X2L2 = Format(Math.Abs(((LA - Fix(LA)) * 60 - (Fix((LA - Fix(LA)) * 60))) * 60), "00")
        If NCDG = 1 Then X2L2 = Format(Math.Abs(((LA - Fix(LA)) * 60 - (Fix((LA - Fix(LA)) * 60))) * 60), "00.0")
        If NCDG = 2 Then X2L2 = Format(Math.Abs(((LA - Fix(LA)) * 60 - (Fix((LA - Fix(LA)) * 60))) * 60), "00.00")
        If NCDG = 3 Then X2L2 = Format(Math.Abs(((LA - Fix(LA)) * 60 - (Fix((LA - Fix(LA)) * 60))) * 60), "00.000")
        If NCDG = 4 Then X2L2 = Format(Math.Abs(((LA - Fix(LA)) * 60 - (Fix((LA - Fix(LA)) * 60))) * 60), "00.0000")
        If NCDG = 5 Then X2L2 = Format(Math.Abs(((LA - Fix(LA)) * 60 - (Fix((LA - Fix(LA)) * 60))) * 60), "00.00000")
        If NCDG = 6 Then X2L2 = Format(Math.Abs(((LA - Fix(LA)) * 60 - (Fix((LA - Fix(LA)) * 60))) * 60), "00.000000")
        If NCDG = 7 Then X2L2 = Format(Math.Abs(((LA - Fix(LA)) * 60 - (Fix((LA - Fix(LA)) * 60))) * 60), "00.0000000")
        If NCDG = 8 Then X2L2 = Format(Math.Abs(((LA - Fix(LA)) * 60 - (Fix((LA - Fix(LA)) * 60))) * 60), "00.00000000")
        If NCDG = 9 Then X2L2 = Format(Math.Abs(((LA - Fix(LA)) * 60 - (Fix((LA - Fix(LA)) * 60))) * 60), "00.000000000")
        If NCDG = 10 Then X2L2 = Format(Math.Abs(((LA - Fix(LA)) * 60 - (Fix((LA - Fix(LA)) * 60))) * 60), "00.0000000000")
        If NCDG = 11 Then X2L2 = Format(Math.Abs(((LA - Fix(LA)) * 60 - (Fix((LA - Fix(LA)) * 60))) * 60), "00.00000000000")
        If NCDG = 12 Then X2L2 = Format(Math.Abs(((LA - Fix(LA)) * 60 - (Fix((LA - Fix(LA)) * 60))) * 60), "00.000000000000")
        TRANSPORTA_SEGUNDOS(X2L2, MINL2, CD2)

        SEGL2 = Replace(X2L2, ".", ",")
        ' The hemisphere letter is copied from ComboBox3, not worked out from the sign.
        VLA = CD2 & "°" & MINL2 & "'" & SEGL2 & Chr(34) & " " & ComboBox3.Text

        '---------------AUX

        AUXSGN = ""
        ' The sign is read from LA because CD2, MINL2 and SEGL2 are all unsigned.
        If LA < 0 Then AUXSGN = "-"
        VLADEC = AUXSGN & CD2 & "°" & MINL2 & "'" & SEGL2 & Chr(34) & " "

        VLACM = LATDM

    End Sub

    ''' <summary>
    ''' Needs value between -1 and 1.
    ''' </summary>
    Public Function ATanH(ByVal value As Double) As Double
        ' Uses atanh(x) = ½·ln((1+x)/(1-x)); x = 1 gives +Infinity and |x| > 1 gives NaN. The
        ' Newton steps pass e·τ/sqrt(1+τ²), whose size stays below e < 1.
        Return Math.Log((1 + value) / (1 - value)) / 2
    End Function

    ''' <summary>
    ''' Seconds text that rounded up to 60 ("60", "60,000") starts again at 0 and carries one
    ''' minute, and 60 minutes carry one degree. Minutes are written without padding.
    ''' </summary>
    Private Sub TRANSPORTA_SEGUNDOS(ByRef SEG As String, ByRef MINU As String, ByRef GRAU As String)
        ' Val reads the leading number, so "59.999" leaves all three values unchanged.
        If Val(SEG) < 60 Then Exit Sub
        ' Only the first "6" is replaced, turning "60.000" into "00.000"; seconds below 60 before
        ' rounding can reach 60 only by rounding up.
        SEG = Replace(SEG, "6", "0", 1, 1)
        ' The string is rebuilt from the number, e.g. "29" becomes "30"; the next test compares it
        ' as text.
        MINU = Val(MINU) + 1
        If MINU = "60" Then
            MINU = "0"
            ' GRAU is an unsigned degree string, so the carry increases its size, e.g. "51"
            ' becomes "52".
            GRAU = Val(GRAU) + 1
        End If
    End Sub

    ''' <summary>
    ''' Southern-hemisphere inverse with a footpoint-latitude approximation: it estimates latitude
    ''' from the northing, corrects it with meridian-arc terms and the easting, and writes VLO, VLA,
    ''' VLOCM and VLACM.
    ''' </summary>
    Public Sub CONVERTEUTMGEOX()

        PI = 3.14159265358979

        Dim RPO, RECO As Double

        ' These are the same axes as CONVERTEUTMGEO, except that IDATUM 3 uses a semi-minor axis
        ' rounded to 6356752.31, so results differ slightly from that method.
        If IDATUM = 0 Then
            RPO = 6378160
            RECO = 6356774.71919531
        End If

        If IDATUM = 1 Then
            RPO = 6378388
            RECO = 6356911.94612795
        End If

        If IDATUM = 2 Then
            RPO = 6378137
            RECO = 6356752.31424518
        End If

        If IDATUM = 3 Then
            RPO = 6378137
            RECO = 6356752.31
        End If

        Dim FO, FI As Double

        FO = (Math.Sqrt((RPO ^ 2) - (RECO ^ 2))) / RPO
        ' FI is the second eccentricity sqrt(a²-b²)/b; FI2 = FI² appears in every curvature term
        ' below.
        FI = (Math.Sqrt((RPO ^ 2) - (RECO ^ 2))) / RECO
        Dim FI2 As Double
        FI2 = FI ^ 2
        Dim RPOTREC As Double
        ' RPOTREC = a²/b, the polar radius of curvature.
        RPOTREC = RPO * RPO / RECO

        Dim X, Y, MERID As Double
        Dim HEMISFER As String

        X = Val(VUTMX)
        Y = Val(VUTMY)
        HEMISFER = "S"

        Dim hfalseyComp, MC As Double
        ' The 10,000,000 m false northing is always removed; e.g. Y = 7,000,000 gives -3,000,000.
        hfalseyComp = Y - 10000000
        ' XMC is negated; e.g. "51" gives -51.
        MC = Val(XMC) * -1
        MERID = (MC + 183) / 6
        Dim flat1 As Double
        ' This first latitude estimate in radians is negative in the south.
        flat1 = hfalseyComp / 6363651.2449104
        Dim v1, X1, B, C As Double
        ' v1 is k0 times the prime-vertical radius at flat1, RPOTREC / sqrt(1 + e'²cos²φ).
        v1 = RPOTREC / (1 + (FI2 * Math.Cos(flat1) ^ 2)) ^ 0.5 * 0.9996
        ' Easting in units of v1, measured from the 500,000 m false easting.
        X1 = (X - 500000) / v1

        B = Math.Sin(2 * flat1)
        C = B * Math.Cos(flat1) ^ 2

        Dim N1, N2, N3 As Double
        ' N1, N2 and N3 build on one another and feed the meridian-arc series M1, with
        ' coefficients A2, A3 and A4 in powers of FI2.
        N1 = flat1 + (B / 2)

        N2 = (3 * N1 + C) / 4
        N3 = (5 * N2 + C * Math.Cos(flat1) ^ 2) / 3


        Dim A2, A3, A4 As Double
        A2 = 3 / 4 * FI2
        A3 = (5 / 3) * A2 ^ 2
        A4 = (35 / 27) * A2 ^ 3


        Dim M1, X11, D2, E2 As Double
        M1 = 0.9996 * RPOTREC * (flat1 - A2 * N1 + A3 * N2 - A4 * N3)
        ' The northing still unexplained by the arc at flat1, divided by v1, corrects the latitude
        ' in flat11.
        X11 = (hfalseyComp - M1) / v1
        D2 = FI2 * X1 ^ 2 / 2 * Math.Cos(flat1) ^ 2
        E2 = X1 * (1 - D2 / 3)
        Dim flat11, flon11 As Double
        flat11 = X11 * (1 - D2) + flat1


        Dim auxSH, auxSH1 As Double
        ' sinh(E2) is written out with exponentials.
        auxSH = (Math.Exp(E2) - Math.Exp(-E2)) / 2

        auxSH1 = auxSH / Math.Cos(flat11)
        ' flon11 is the longitude offset in radians, and flat111 the latitude adjusted for it.
        flon11 = Math.Atan(auxSH1)
        Dim flat111 As Double

        flat111 = Math.Atan(Math.Cos(flon11) * Math.Tan(flat11))

        Dim LATGEO, LONGEO As Double
        LONGEO = flon11 / PI * 180 + MC
        Dim AUXLAT As String
        Dim auxSP As Double
        ' A first-order correction in (flat111 - flat1) gives the final latitude in radians.
        auxSP = flat1 + (1 + FI2 * (Math.Cos(flat1) ^ 2) - 1.5 * FI2 * Math.Sin(flat1) * Math.Cos(flat1) * (flat111 - flat1)) * (flat111 - flat1)
        LATGEO = auxSP / PI * 180


        Dim auxLOG, auxLOM, auxLOS, auxLAG, auxLAM, auxLAS As Double
        ' Fix truncates toward zero, so negative angles give negative minutes and seconds; Abs
        ' removes the signs on output. E.g. -45.5 gives -45, -30 and 0.
        auxLOG = Fix(LONGEO)
        auxLOM = Fix((LONGEO - auxLOG) * 60)
        auxLOS = ((LONGEO - auxLOG) * 60 - auxLOM) * 60

        auxLAG = Fix(LATGEO)
        auxLAM = Fix((LATGEO - auxLAG) * 60)
        auxLAS = ((LATGEO - auxLAG) * 60 - auxLAM) * 60
        Dim VLG, VLM, VLS, VLGA, VLMA, VLSA As String
        Dim p As String


        Dim hemisf As String
        ' NCDG values 1 to 6 add decimals to the seconds pattern; any other value keeps "00".
        p = "00"

        If NCDG = 1 Then p = "00.0"
        If NCDG = 2 Then p = "00.00"
        If NCDG = 3 Then p = "00.000"
        If NCDG = 4 Then p = "00.0000"
        If NCDG = 5 Then p = "00.00000"
        If NCDG = 6 Then p = "00.000000"

        VLG = Math.Abs(auxLOG)
        VLM = Math.Abs(auxLOM)
        VLS = Format(Math.Abs(auxLOS), p)
        ' Exactly zero longitude is labelled W.
        If LONGEO > 0 Then hemisf = "E" Else hemisf = "W"
        VLO = VLG & "°" & VLM & "'" & VLS & Chr(34) & " " & hemisf
        VLGA = Math.Abs(auxLAG)
        VLMA = Math.Abs(auxLAM)
        VLSA = Format(Math.Abs(auxLAS), p)

        ' Latitude is always labelled "S", in line with the southern false northing above.
        AUXLAT = "S"

        VLA = VLGA & "°" & VLMA & "'" & VLSA & Chr(34) & " " & AUXLAT

        ' Unlike CONVERTEUTMGEO, which stores decimal degrees here, this packs D.MMSS; e.g.
        ' -45°30'15.5" gives -45.30155.
        VLOCM = auxLOG + (auxLOM / 100) + (auxLOS / 10000)
        VLACM = auxLAG + (auxLAM / 100) + (auxLAS / 10000)
    End Sub

End Class
