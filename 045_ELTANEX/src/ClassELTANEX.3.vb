' Converts coordinates between geographic latitude/longitude and UTM easting/northing on one of
' six ellipsoids, each chosen by an index from 0 to 5. The two LISP entry points copy their
' arguments into class fields and call a conversion routine that reads those fields. That routine
' writes its results into other fields, which the entry point then packs into a ResultBuffer.
' Because of this, the order is fixed: set the arguments, convert, then read the results.
' CONV_UTMGEO2 works on its own parameters instead and leaves decimal-degree results in VVLATDEC
' and VVLONDEC. Option Compare Text makes the "N", "S", "E" and "W" tests case-insensitive.
Option Compare Text

Imports Bricscad.ApplicationServices
Imports Bricscad.EditorInput
Imports Teigha.Runtime
Imports Teigha.Geometry
Imports Bricscad.Windows
Imports System.Collections.Generic
Imports Teigha.DatabaseServices
Imports Teigha.Colors

Imports System.Data
Imports System.Xml.Linq
Imports Bricscad.PlottingServices

Partial Public Class ClassELTANEX
    Implements Teigha.Runtime.IExtensionApplication



    ''' <summary>
    ''' Inverts UTM to latitude and longitude in decimal degrees. It builds the inverse Krüger
    ''' series in the third flattening N from the ellipsoid axes, removes the harmonics from the
    ''' normalised coordinates, and then solves for the latitude tangent by Newton's method. The
    ''' results go to VVLATDEC and VVLONDEC; nothing is returned.
    ''' </summary>
    Private Sub CONV_UTMGEO2(XIDATUM As Integer, XUTME As Double, XUTMN As Double, XMC As Integer, XNS As String, XEW As String)

        Dim NN As Double = XUTMN
        Dim EE As Double = XUTME
        Dim MC As Integer = XMC



        ' "W" negates the meridian so that western results come out negative. Any letter other
        ' than "W" leaves it positive.
        If XEW = "W" Then
            MC = MC * -1
        End If

        If XEW = "E" Then
            MC = MC
        End If

        Dim XXHem As Integer

        Dim HHseminorAxis As Double
        Dim HHsemiMajorAxis As Double

        ' Only "N" sets XXHem to 1 and "S" sets -1. Any other value leaves it at 0, which the
        ' later XXHem = 1 tests send down the southern branches.
        If XNS = "N" Then
            XXHem = 1
        End If
        If XNS = "S" Then
            XXHem = -1
        End If

        ' Each index from 0 to 5 sets a semi-major and semi-minor axis pair in the same order as
        ' the lists in CONV_GEOUTM2. For example, index 0 gives 6378160 × (1 − 1/298.25) ≈
        ' 6356774.72, so the same IDAT picks the same ellipsoid in both directions. Any other
        ' index sets neither axis.
        If XIDATUM = 0 Then
            HHsemiMajorAxis = 6378160.0
            HHseminorAxis = 6356774.719195306
        End If

        If XIDATUM = 1 Then
            HHsemiMajorAxis = 6378388.0
            HHseminorAxis = 6356911.946127946
        End If

        If XIDATUM = 2 Then
            HHsemiMajorAxis = 6378137.0
            HHseminorAxis = 6356752.31424518
        End If

        If XIDATUM = 3 Then
            HHsemiMajorAxis = 6378137.0
            HHseminorAxis = 6356752.314140356
        End If
        If XIDATUM = 4 Then
            HHsemiMajorAxis = 6378388.0
            HHseminorAxis = 6356911.9
        End If
        If XIDATUM = 5 Then
            HHsemiMajorAxis = 6378137
            HHseminorAxis = 6356752.3141
        End If

        ' Calculate the eccentricity of the ellipsoid
        Dim eccentricity As Double = Math.Sqrt(1 - (HHseminorAxis / HHsemiMajorAxis) ^ 2)

        Dim XLATORI As Double
        Dim XFALSEEA As Double
        Dim XFE As Double

        Dim e = eccentricity
        XLATORI = 0.0
        ' K0 is the 0.9996 central scale factor.
        Dim K0 = 0.9996
        XFALSEEA = (1 - Math.Sqrt(1 - eccentricity * eccentricity)) / (1 + Math.Sqrt(1 - eccentricity * eccentricity))
        ' False easting.
        XFE = 500000.0
        '************************PROCESSOS DE CALCULOS *************************

        ' Initializations.
        Dim N = (HHsemiMajorAxis - HHseminorAxis) / (HHsemiMajorAxis + HHseminorAxis)
        ' M is the rectifying radius a/(1+N)·(1 + N²/4 + …), the meridian length per radian.
        ' Dividing northing and easting by K0·M normalises them. For WGS-84, N ≈ 0.0016792.
        Dim M = HHsemiMajorAxis / (1 + N) * (1 + 1 / 4 * N ^ 2 + 1 / 64 * N ^ 4 + 1 / 256 * N ^ 6 + 25 / 16384 * N ^ 8 + 49 / 65536 * N ^ 10)
        Dim I = 1 / 2 * N - 2 / 3 * N ^ 2 + 37 / 96 * N ^ 3 - 1 / 360 * N ^ 4 - 81 / 512 * N ^ 5 + 96199 / 604800 * N ^ 6 - 5406467 / 38707200 * N ^ 7 + 7944359 / 67737600 * N ^ 8 - 7378753979 / 97542144000 * N ^ 9 + 0.031220110524583594 * N ^ 10
        Dim J = 1 / 48 * N ^ 2 + 1 / 15 * N ^ 3 - 437 / 1440 * N ^ 4 + 46 / 105 * N ^ 5 - 1118711 / 3870720 * N ^ 6 + 51841 / 1209600 * N ^ 7 + 24749483 / 348364800 * N ^ 8 - 115295683 / 1397088000 * N ^ 9 + 0.10655334542825998 * N ^ 10
        Dim M1 = 17 / 480 * N ^ 3 - 0.04404761904761905 * N ^ 4 - 0.046651785714285715 * N ^ 5 + 0.06138668430335097 * N ^ 6 + 0.15952069210207231 * N ^ 7 - 0.3639893916847042 * N ^ 8 + 0.26628241074442655 * N ^ 9 - 0.04074740799829801 * N ^ 10
        Dim N1 = 4397 / 161280 * N ^ 4 - 11 / 504 * N ^ 5 - 830251 / 7257600 * N ^ 6 + 466511 / 2494800 * N ^ 7 + 324154477 / 7664025600 * N ^ 8 - 937932223 / 3891888000 * N ^ 9 - 0.017036401873367607 * N ^ 10
        Dim O = 4583 / 161280 * N ^ 5 - 108847 / 3991680 * N ^ 6 - 8005831 / 63866880 * N ^ 7 + 22894433 / 124540416 * N ^ 8 + 0.20204924280973116 * N ^ 9 - 0.5153270518502853 * N ^ 10
        Dim P = 20648693 / 638668800 * N ^ 6 - 16363163 / 518918400 * N ^ 7 - 2204645983 / 12915302400 * N ^ 8 + 0.2501531511367821 * N ^ 9 + 0.3279611048084538 * N ^ 10
        Dim Q = 219941297 / 5535129600 * N ^ 7 - 497323811 / 12454041600 * N ^ 8 - 79431132943 / 332107776000 * N ^ 9 + 0.34215442318796035 * N ^ 10


        Dim a As Double
        Dim b As Double
        Dim c As Double
        Dim d As Double

        Dim x As Double
        Dim y As Double
        ' In the south the 10,000,000 m false northing is removed, so x measures distance from the
        ' equator. The latitude sign is restored after the iteration.
        If XXHem = 1 Then
            x = NN / (K0 * M)
        Else
            x = (10000000 - NN) / (K0 * M)
        End If
        y = ((EE - XFE) / (K0 * M))
        ' a and b are the normalised northing and easting with the harmonic series subtracted.
        ' Each term pairs sin with cosh for a, and cos with sinh for b.
        a = x - (I * Math.Sin(2 * x) * Math.Cosh(2 * y) + J * Math.Sin(4 * x) * Math.Cosh(4 * y) + M1 * Math.Sin(6 * x) * Math.Cosh(6 * y) + N1 * Math.Sin(8 * x) * Math.Cosh(8 * y) + O * Math.Sin(10 * x) * Math.Cosh(10 * y) + P * Math.Sin(12 * x) * Math.Cosh(12 * y) + Q * Math.Sin(14 * x) * Math.Cosh(14 * y))
        b = y - (I * Math.Cos(2 * x) * Math.Sinh(2 * y) + J * Math.Cos(4 * x) * Math.Sinh(4 * y) + M1 * Math.Cos(6 * x) * Math.Sinh(6 * y) + N1 * Math.Cos(8 * x) * Math.Sinh(8 * y) + O * Math.Cos(10 * x) * Math.Sinh(10 * y) + P * Math.Cos(12 * x) * Math.Sinh(12 * y) + Q * Math.Cos(14 * x) * Math.Sinh(14 * y))

        ' c is the tangent of the conformal latitude, which the Newton iteration below matches. d
        ' is the longitude offset from the central meridian in radians.
        c = Math.Sin(a) / Math.Sqrt(Math.Sinh(b) ^ 2 + Math.Cos(a) ^ 2)
        d = Math.Atan(Math.Sinh(b) / Math.Cos(a))
        Dim ti1 As Double
        ti1 = c

        ' This is Newton's method for the latitude tangent t. The function is f(t) = t·√(1+σ²) −
        ' σ·√(1+t²) − c, where σ = sinh(e·ATanh(e·t/√(1+t²))). Iteration starts from t = c.
        ' DerivadaTiA is the derivative used to step.
        Dim TiA = Math.Sinh(e * ATanh(e * c / Math.Sqrt(1 + (ti1 ^ 2))))
        Dim FuncaoTiA = (ti1 * Math.Sqrt(1 + (TiA ^ 2))) - (TiA * Math.Sqrt(1 + (ti1 ^ 2))) - c
        Dim DerivadaTiA = (Math.Sqrt((1 + (TiA ^ 2)) * (1 + (ti1 ^ 2))) - (TiA * ti1)) * (1 - (e ^ 2)) * Math.Sqrt(1 + (ti1 ^ 2)) / (1 + (1 - (e ^ 2)) * (ti1 ^ 2))

        ' The update t(k+1) = t(k) − f/f′ is unrolled into six fixed steps ending in LA7. Each
        ' block repeats the same three lines on the previous estimate, so changing the step count
        ' means adding or removing a whole block.
        Dim ti2 = ti1 - (FuncaoTiA / DerivadaTiA)
        Dim Tim1A = Math.Sinh(e * ATanh(e * ti2 / Math.Sqrt(1 + (ti2 ^ 2))))
        Dim FuncaoTiA2 = (ti2 * Math.Sqrt(1 + (Tim1A ^ 2))) - (Tim1A * Math.Sqrt(1 + (ti2 ^ 2))) - c
        Dim DerivadaTiA2 = (Math.Sqrt((1 + (Tim1A ^ 2)) * (1 + (ti2 ^ 2))) - (Tim1A * ti2)) * (1 - (e ^ 2)) * Math.Sqrt(1 + (ti2 ^ 2)) / (1 + (1 - (e ^ 2)) * (ti2 ^ 2))

        Dim ti3 = ti2 - (FuncaoTiA2 / DerivadaTiA2)
        Dim Tim2A = Math.Sinh(e * ATanh(e * ti3 / Math.Sqrt(1 + (ti3 ^ 2))))
        Dim FuncaoTiA3 = (ti3 * Math.Sqrt(1 + (Tim2A ^ 2))) - (Tim2A * Math.Sqrt(1 + (ti3 ^ 2))) - c
        Dim DerivadaTiA3 = (Math.Sqrt((1 + (Tim2A ^ 2)) * (1 + (ti3 ^ 2))) - (Tim2A * ti3)) * (1 - (e ^ 2)) * Math.Sqrt(1 + (ti3 ^ 2)) / (1 + (1 - (e ^ 2)) * (ti3 ^ 2))

        Dim ti4 = ti3 - (FuncaoTiA3 / DerivadaTiA3)
        Dim Tim3A = Math.Sinh(e * ATanh(e * ti4 / Math.Sqrt(1 + (ti4 ^ 2))))
        Dim FuncaoTiA4 = (ti4 * Math.Sqrt(1 + (Tim3A ^ 2))) - (Tim3A * Math.Sqrt(1 + (ti4 ^ 2))) - c
        Dim DerivadaTiA4 = (Math.Sqrt((1 + (Tim3A ^ 2)) * (1 + (ti4 ^ 2))) - (Tim3A * ti4)) * (1 - (e ^ 2)) * Math.Sqrt(1 + (ti4 ^ 2)) / (1 + (1 - (e ^ 2)) * (ti4 ^ 2))

        Dim ti5 = ti4 - (FuncaoTiA4 / DerivadaTiA4)
        Dim Tim4A = Math.Sinh(e * ATanh(e * ti5 / Math.Sqrt(1 + (ti5 ^ 2))))
        Dim FuncaoTiA5 = (ti5 * Math.Sqrt(1 + (Tim4A ^ 2))) - (Tim4A * Math.Sqrt(1 + (ti5 ^ 2))) - c
        Dim DerivadaTiA5 = (Math.Sqrt((1 + (Tim4A ^ 2)) * (1 + (ti5 ^ 2))) - (Tim4A * ti5)) * (1 - (e ^ 2)) * Math.Sqrt(1 + (ti5 ^ 2)) / (1 + (1 - (e ^ 2)) * (ti5 ^ 2))

        Dim ti6 = ti5 - (FuncaoTiA5 / DerivadaTiA5)
        Dim Tim5A = Math.Sinh(e * ATanh(e * ti6 / Math.Sqrt(1 + (ti6 ^ 2))))
        Dim FuncaoTiA6 = (ti6 * Math.Sqrt(1 + (Tim5A ^ 2))) - (Tim5A * Math.Sqrt(1 + (ti6 ^ 2))) - c
        Dim DerivadaTiA6 = (Math.Sqrt((1 + (Tim5A ^ 2)) * (1 + (ti6 ^ 2))) - (Tim5A * ti6)) * (1 - (e ^ 2)) * Math.Sqrt(1 + (ti6 ^ 2)) / (1 + (1 - (e ^ 2)) * (ti6 ^ 2))

        Dim ti7 = ti6 - (FuncaoTiA6 / DerivadaTiA6)
        Dim Tim6A = Math.Sinh(e * ATanh(e * ti7 / Math.Sqrt(1 + (ti7 ^ 2))))
        Dim FuncaoTiA7 = (ti7 * Math.Sqrt(1 + (Tim6A ^ 2))) - (Tim6A * Math.Sqrt(1 + (ti7 ^ 2))) - c
        Dim DerivadaTiA7 = (Math.Sqrt((1 + (Tim6A ^ 2)) * (1 + (ti7 ^ 2))) - (Tim6A * ti7)) * (1 - (e ^ 2)) * Math.Sqrt(1 + (ti7 ^ 2)) / (1 + (1 - (e ^ 2)) * (ti7 ^ 2))

        Dim LA7 = ti7 - (FuncaoTiA7 / DerivadaTiA7)

        ' DLA is the longitude offset from the meridian, converted to degrees.
        Dim DLA = (d * 180) / Math.PI

        Dim DLA7 = (Math.Atan(ti2) * 180) / Math.PI
        Dim DLA8 = (Math.Atan(ti3) * 180) / Math.PI
        Dim DLA9 = (Math.Atan(ti4) * 180) / Math.PI

        Dim DLA11 = (Math.Atan(ti5) * 180) / Math.PI
        Dim DLA12 = (Math.Atan(ti6) * 180) / Math.PI
        Dim DLA13 = (Math.Atan(ti7) * 180) / Math.PI
        ' DLA14 is the latitude in degrees, taken from the last Newton estimate.
        Dim DLA14 = (Math.Atan(LA7) * 180) / Math.PI

        ' The magnitude is kept and the sign comes from XXHem. This works because the southern
        ' branch already measured x from the equator.
        Dim DLA16 = Math.Abs(DLA14)
        Dim DLA17 As Double

        If XXHem = 1 Then
            DLA17 = DLA16
        Else
            DLA17 = DLA16 * -1
        End If

        Dim LBA As Double
        LBA = DLA

        Dim LCA As Double
        ' LCA is the longitude in decimal degrees. For example, "W" with meridian 45 gives MC =
        ' -45, and an offset of -1.6° gives -46.6.
        LCA = MC + LBA

        Dim LDA As Double
        LDA = Math.Abs(LBA)

        Dim LEA As Integer
        ' This splits the latitude into signed degrees, minutes and seconds. For example, -23.5125
        ' gives LEA = -23 and LFA = Fix(60 × 0.5125) = 30. LGA = 3600 × (0.5125 − 0.5) = 45, so
        ' LHA reads -23°30'45.00000".
        LEA = CInt(Fix(Math.Abs(DLA17))) * Math.Sign(DLA17)

        Dim LFA As Integer
        LFA = CInt(Fix(Math.Abs(60 * (DLA17 - LEA))))

        Dim LGA As Double
        LGA = 3600 * (Math.Abs(DLA17 - LEA) - LFA / 60)

        Dim LHA As String
        LHA = CStr(LEA) & "°" & CStr(LFA) & "'" & LGA.ToString("F5") & Chr(34)

        Dim LIA As Integer
        LIA = CInt(Fix(LCA)) * Math.Sign(DLA14)

        Dim LJA As Integer
        LJA = CInt(Fix(Math.Abs(60 * (LCA - LIA))))

        Dim LKA As Double
        LKA = 3600 * (Math.Abs(LCA - LIA) - LJA / 60)

        Dim LLA As String
        LLA = CStr(LIA) & "°" & CStr(LJA) & "'" & LKA.ToString("F5") & Chr(34)

        ' Both results stay in decimal degrees. Longitude is the meridian plus the offset;
        ' latitude is signed by hemisphere.
        VVLONDEC = LCA
        VVLATDEC = DLA17
    End Sub
    ''' <summary>
    ''' This is exposed to LISP as FCGEOUTM2. It reads four arguments in order: datum index,
    ''' latitude and longitude in decimal degrees, and central meridian, where 0 means the meridian
    ''' is derived from the longitude. Fewer than four arguments makes GetValue throw.
    ''' </summary>
    <LispFunctionAttribute("FCGEOUTM2")>
    Public Function FCGEOUTM2(ByVal rbfArgs As ResultBuffer) As ResultBuffer
        Dim arr As Array = rbfArgs.AsArray

        ' Each TypedValue.Value is an Object, and assigning it to a field converts it implicitly.
        ' This lets a LISP integer be passed where a real is expected.
        Me.IDAT = CType(arr.GetValue(0), TypedValue).Value
        Me.LATGR = CType(arr.GetValue(1), TypedValue).Value
        Me.LONGR = CType(arr.GetValue(2), TypedValue).Value
        Me.IMEC = CType(arr.GetValue(3), TypedValue).Value


        ' This must come after all four fields are set, because CONV_GEOUTM2 reads IDAT, LATGR,
        ' LONGR and IMEC. It writes UTMN, UTME, MC and CM.
        CONV_GEOUTM2()

        ' Each is a LISP real, so the integer meridian is also returned as a real. The
        ' order is northing, easting, meridian, convergence.
        FCGEOUTM2 = New ResultBuffer(New TypedValue(LispDataType.Double, UTMN), New TypedValue(LispDataType.Double, UTME), New TypedValue(LispDataType.Double, MC), New TypedValue(LispDataType.Double, CM))
        Return FCGEOUTM2

    End Function


    ''' <summary>
    ''' Converts latitude and longitude to UTM. It uses a meridian-arc series for the northing and
    ''' power series in the longitude offset for the easting, northing and convergence. It works on
    ''' the absolute latitude and longitude; the sign of LATGR only selects the southern false
    ''' northing.
    ''' </summary>
    Private Sub CONV_GEOUTM2()
        Dim IDAT0 As Integer = IDAT
        Dim LATG0 As Double = LATGR
        Dim LONGR0 As Double = LONGR

        Dim Ad As Integer

        Dim CHI As Integer = 0
        Dim SAD69 As Integer = 1
        Dim WGS84 As Integer = 2
        Dim SIRGAS2000 As Integer = 3
        Dim PT_DATUM73 As Integer = 4
        Dim PT_TM06 As Integer = 5

        Dim IZONAUTM As Integer

        Dim DATUM As String
        Dim DATUM1 As String = "SAD-69"
        Dim DATUM2 As String = "Córrego Alegre"
        Dim DATUM3 As String = "WGS-84"
        Dim DATUM4 As String = "SIRGAS2000"
        Dim DATUM5 As String = "PT-DATUM 73"
        Dim DATUM6 As String = "PT-TM06/ETRS89"

        ' The six semi-major axes and inverse flattenings are listed in index order. The same
        ' index picks from both lists.
        Dim semiMAIORAXIS1907A As Double = 6378160.0
        Dim semiMAIORAXIS1927 As Double = 6378388.0
        Dim semiMAIORAXIS1949 As Double = 6378137.0
        Dim semiMAIORAXIS1980 As Double = 6378137.0
        Dim semiMAIORAXIS1973A As Double = 6378388.0
        Dim semiMAIORAXIS2005 As Double = 6378137.0

        Dim INVFLATENING1907A As Double = 298.25000004
        Dim INVFLATENING1927 As Double = 297.00074502
        Dim INVFLATENING1949 As Double = 298.257223563
        Dim INVFLATENING1980 As Double = 298.257222101
        Dim INVFLATENING1973A As Double = 297.0
        Dim INVFLATENING2005 As Double = 298.257222101

        Dim semiMAIORAXIS As Double
        Dim INVFLATENING As Double
        Dim a As Double

        Dim seminorAxis As Double

        Dim Bdivida As Double
        Dim C3_02 As Double

        Dim eccentricity As Double

        Dim XLATORI As Double
        Dim XLONGORI As Double

        Dim numero As Double

        Dim MM As Double
        Dim eccLinha As Double
        Dim eccLinha1 As Double


        Dim LL0 As Double
        Dim NN0 As Double
        Dim LATR As Double
        Dim LNGR As Double

        Dim NU As String
        Dim EW As String
        Dim LC1 As Integer
        Dim LC2 As Double


        Dim A0 As Double
        Dim A2 As Double
        Dim A4 As Double
        Dim A6 As Double
        Dim A8 As Double
        Dim A10 As Double
        Dim B1 As Double
        Dim B3 As Double
        Dim B5 As Double
        Dim B7 As Double
        Dim B9 As Double
        Dim G1 As Double
        Dim G3 As Double
        Dim G5 As Double
        Dim G7 As Double
        Dim G9 As Double
        Dim D1 As Double
        Dim D3 As Double
        Dim D5 As Double
        Dim D7 As Double
        Dim E1 As Double
        Dim E3 As Double
        Dim E5 As Double
        Dim z As Double
        Dim ro As Double
        Dim balfalbal As Double
        Dim K0 As Double
        Dim FALSENO As Double
        Dim FALSEEA As Double
        Dim ALFA As Double

        Dim DV As Double
        Dim co As Double
        Dim N1 As Double
        Dim N2 As Double
        Dim N3 As Double
        Dim N4 As Double
        Dim N5 As Double
        Dim N6 As Double
        Dim N7 As Double
        Dim N8 As Double
        Dim FOR45 As Double
        Dim FOR9 As Double
        Dim FOR10 As Double
        Dim FOR19 As Double

        Dim P1 As Double
        Dim P2 As Double
        Dim P3 As Double
        Dim P4 As Double
        Dim UTMN1 As Double
        Dim UTME1 As Double

        Dim FOR43 As Double
        Dim CM1 As Double
        Dim PL1 As Integer



        ' Ad − 1 used below equals IDAT. An index outside 0 to 5 makes the List indexer throw
        ' ArgumentOutOfRangeException.
        Ad = (IDAT0 + 1)


        '*******************************DATUM A TRABALHAR***********************

        Dim listasemimajor As New List(Of Double) From {semiMAIORAXIS1907A, semiMAIORAXIS1927, semiMAIORAXIS1949, semiMAIORAXIS1980, semiMAIORAXIS1973A, semiMAIORAXIS2005}
        semiMAIORAXIS = listasemimajor(Ad - 1)


        Dim listainverflateamento As New List(Of Double) From {INVFLATENING1907A, INVFLATENING1927, INVFLATENING1949, INVFLATENING1980, INVFLATENING1973A, INVFLATENING2005}
        INVFLATENING = listainverflateamento(Ad - 1)

        '*******************************************************************************

        a = semiMAIORAXIS

        ' seminorAxis is the semi-minor axis b = a(1 - 1/f). For example, 6378137 with 1/f =
        ' 298.257222101 gives about 6356752.314.
        seminorAxis = semiMAIORAXIS * (1 - 1 / INVFLATENING)

        ' Bdivida is √(a² − b²). Dividing it by a gives the first eccentricity, and dividing by b
        ' gives the second (about 0.0818 and 0.0821 for WGS-84).
        Bdivida = Math.Sqrt(a ^ 2 - seminorAxis ^ 2)


        C3_02 = Bdivida / a
        eccLinha = Bdivida / seminorAxis

        ' A0 to A10 are the coefficients of the meridian-arc series in powers of the first
        ' eccentricity, up to the tenth power.
        A0 = 1 + 0.75 * C3_02 ^ 2 + 0.703125 * C3_02 ^ 4 + 0.68359375 * C3_02 ^ 6 + 0.67291259765625 * C3_02 ^ 8 + 0.6661834716796875 * C3_02 ^ 10
        A2 = (3 / 4 * C3_02 ^ 2) + (15 / 16 * C3_02 ^ 4) + (525 / 512 * C3_02 ^ 6) + (2205 / 2048 * C3_02 ^ 8) + (72765 / 65536 * C3_02 ^ 10)
        A4 = (15 / 64 * C3_02 ^ 4) + (105 / 256 * C3_02 ^ 6) + (2205 / 4096 * C3_02 ^ 8) + (10395 / 16384 * C3_02 ^ 10)
        A6 = (35 / 512 * C3_02 ^ 6) + (315 / 2048 * C3_02 ^ 8) + (31185 / 131072 * C3_02 ^ 10)
        A8 = (315 / 16384 * C3_02 ^ 8) + (3465 / 65536 * C3_02 ^ 10)
        A10 = 639 / 131072 * C3_02 ^ 10

        XLATORI = Math.Abs(LATGR)

        LATR = RADIANOS(XLATORI)
        Dim SS As Double
        ' SS is the meridian arc from the equator to |latitude| in metres, so it is 0 at the
        ' equator. XXMC0 then scales it by the 0.9996 central factor.
        SS = a * (1 - C3_02 ^ 2) * (A0 * LATR - A2 / 2 * Math.Sin(2 * LATR) + A4 / 4 * Math.Sin(4 * LATR) - A6 / 6 * Math.Sin(6 * LATR) + A8 / 8 * Math.Sin(8 * LATR) - A10 / 10 * Math.Sin(10 * LATR))


        Dim XXMC0 As Double
        XXMC0 = 0.9996 * SS
        XLONGORI = Math.Abs(LONGR)

        ' With IMEC = 0 the meridian is the centre of a 6° band of |longitude|. For example, -46.6
        ' gives Truncate(7.77) × 6 + 3 = 45. Exactly 48 gives 51, and the result is positive even
        ' for western input.
        If IMEC = 0 Then
            LC1 = Math.Truncate(Math.Abs(XLONGORI) / 6) * 6 + 3

        Else
            LC1 = IMEC
        End If


        ' LC2 is |longitude| minus the meridian, in arc seconds. For example, 46.6 − 45 = 1.6°,
        ' which is 5760″. ALFA scales this by 0.0001 to 0.576.
        LC2 = (XLONGORI - LC1) * 3600


        ' Initializations.
        ALFA = LC2 * 0.0001
        ' DV is the prime-vertical radius of curvature a/√(1 − e²·sin²φ) at the working latitude.
        DV = a / Math.Sqrt(1 - C3_02 ^ 2 * Math.Sin(LATR) ^ 2)

        co = Math.Sin(RADIANOS(GMSDEG(0.0001)))
        ' The factor 99960000 is 0.9996 × 10⁸, and it cancels the 10⁻⁸ that ALFA² carries. In the
        ' same way, 10¹⁶ pairs with ALFA⁴ and 10²⁴ with ALFA⁶, so N2, N4 and N6 come out in
        ' metres.
        N1 = DV * Math.Sin(LATR) * Math.Cos(LATR) * co ^ 2 / 2 * 99960000.0
        N2 = N1 * ALFA ^ 2
        N3 = co ^ 4 * DV * Math.Sin(LATR) * Math.Cos(LATR) ^ 3 / 24 * (5 - Math.Tan(LATR) ^ 2 + 9 * eccLinha ^ 2 * Math.Cos(LATR) ^ 2 + 4 * eccLinha ^ 4 * Math.Cos(LATR) ^ 4) * 0.99960000 * 10000000000000000
        N4 = N3 * ALFA ^ 4
        N5 = co ^ 6 * DV * Math.Sin(LATR) * Math.Cos(LATR) ^ 5 / 720 * (61 - 58 * Math.Tan(LATR) ^ 2 + Math.Tan(LATR) ^ 4 + 270 * eccLinha ^ 2 * Math.Cos(LATR) ^ 2 - 330 * eccLinha ^ 2 * Math.Sin(LATR) ^ 2) * 0.99960000 * 1.0E+24
        N6 = N5 * ALFA ^ 6
        ' Southern latitudes subtract the arc and its corrections from the 10,000,000 m false
        ' northing. Northern ones use them directly.
        If LATGR < 0 Then
            FOR45 = 10000000 - (XXMC0 + N2 + N4 + N6)
        Else
            FOR45 = XXMC0 + N2 + N4 + N6
        End If

        ' FOR9 × ALFA gives the first-order easting term. The 10⁴ factor offsets the single power
        ' of ALFA, as 10¹² and 10²⁰ do for ALFA³ and ALFA⁵ below.
        FOR9 = (DV * Math.Cos(LATR) * co) * 0.99960000 * 10000

        FOR10 = FOR9 * ALFA

        ' True East (FOR19) calculation
        N2 = co ^ 3 * DV * Math.Cos(LATR) ^ 3 / 6 * (1 - Math.Tan(LATR) ^ 2 + eccLinha ^ 2 * Math.Cos(LATR) ^ 2) * 0.99960000 * 1000000000000.0
        N3 = N2 * ALFA ^ 3
        N4 = co ^ 5 * DV * Math.Cos(LATR) ^ 5 / 120 * (5 - 18 * Math.Tan(LATR) ^ 2 + Math.Tan(LATR) ^ 4 + 14 * eccLinha ^ 2 * Math.Cos(LATR) ^ 2 - 58 * eccLinha ^ 2 * Math.Sin(LATR) ^ 2) * 0.99960000 * 100000000000000000000.0
        N5 = N4 * ALFA ^ 5
        ' The offset is subtracted from 500000. A point with a larger |longitude| than the
        ' meridian, such as -46.6 with meridian 45, therefore gets an easting below 500000.
        FOR19 = 500000 - (FOR10 + N3 + N5)

        ' N2 to N7 are reused here for the convergence series. This is only valid because the
        ' northing and easting sums have already been taken. N3 is sin φ times the offset in arc
        ' seconds, and N8 turns the sum into degrees. For example, φ = 23.5° and 5760″ gives about
        ' 2297″, or about 0.638°.
        N2 = Math.Sin(LATR) * 10000
        N3 = N2 * ALFA
        N4 = co ^ 2 * Math.Sin(LATR) * Math.Cos(LATR) ^ 2 / 3 * (1 + 3 * eccLinha ^ 2 * Math.Cos(LATR) ^ 2 + 2 * eccLinha ^ 4 * Math.Cos(LATR) ^ 4) * 1000000000000
        N5 = N4 * ALFA ^ 3
        N6 = co ^ 4 * Math.Sin(LATR) * Math.Cos(LATR) ^ 4 / 15 * (2 - Math.Tan(LATR) ^ 2) * 1.0E+20
        N7 = N6 * ALFA ^ 5
        N8 = (N3 + N5 + N7) / 3600

        ' DEGGMS receives only the magnitude, and the sign of N8 is applied afterwards. That sign
        ' follows LC2, because sin of |latitude| is never negative.
        CM = Math.Sign(N8) * DEGGMS(Math.Sign(N8) * N8)

        ' C) Calculation of True North (UTMN) and True East (UTME)
        ' UTME True East
        UTME = FOR19

        ' UTMN True North
        UTMN = FOR45

        ' MC Central Meridian (CM)
        MC = LC1

    End Sub
    ''' <summary>
    ''' This is exposed to LISP as FCUTMGEO. Its arguments are datum index, easting, northing and
    ''' meridian, with easting before northing, unlike the northing-first result of FCGEOUTM2. It
    ''' returns the fields LATGR, LONGR and CM as they stand after CONV_UTMGEO runs.
    ''' </summary>
    <LispFunctionAttribute("FCUTMGEO")>
    Public Function FCUTMGEO(ByVal rbfArgs As ResultBuffer) As ResultBuffer
        Dim arr As Array = rbfArgs.AsArray

        Me.IDAT = CType(arr.GetValue(0), TypedValue).Value
        Me.UTME = CType(arr.GetValue(1), TypedValue).Value
        Me.UTMN = CType(arr.GetValue(2), TypedValue).Value
        Me.MC = CType(arr.GetValue(3), TypedValue).Value

        ' This runs only after IDAT, UTME, UTMN and MC are set from the arguments, and the result
        ' buffer is built from the fields it leaves behind.
        CONV_UTMGEO()

        FCUTMGEO = New ResultBuffer(New TypedValue(LispDataType.Double, LATGR), New TypedValue(LispDataType.Double, LONGR), New TypedValue(LispDataType.Double, CM))
        Return FCUTMGEO

    End Function

End Class
