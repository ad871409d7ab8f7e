' Converts southern-hemisphere UTM coordinates to latitude, longitude and meridian convergence,
' formats decimal degrees as degree-minute-second text, gives the azimuth of each polygon side,
' and drives the local topographic (SGL) conversion of the vertex list. The transverse Mercator
' inverse keeps all work in locals and returns only through ByRef arguments. The SGL routines
' share state with ModXSGL through arrays: the form fills the inputs, calls a
' ConvertLatLonAltToSgl method, then copies the outputs back into its own string arrays. FCDEGGMS
' is the common formatter, and FAZMT uses it for azimuth text. XSGL picks geodetic or UTM input in
' both dispatchers.
Option Compare Text

Imports System.Math

Partial Public Class FormMEMORIALINCRA
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Inverse transverse Mercator. PCA5 and PCD5 act as the ellipsoid semi-major and semi-minor
    ''' axes, since e = sqrt(a²-b²)/a is built from them, and PCD6 is the central meridian in whole
    ''' degrees, used by absolute value. PCA10 and PCD10 are easting and northing, and PCE16 is a
    ''' height. It returns latitude magnitude (PCL8), longitude (PCN8) and convergence (PA_AN8), all
    ''' in decimal degrees.
    ''' </summary>
    Private Sub CALCULA_LOCAL_AUXILIAR_BASE(ByVal PCA2 As String, ByVal PCA5 As Double, ByVal PCD5 As Double, ByVal PCD6 As Integer, ByVal PCA7 As String, ByVal PCA10 As Double, ByVal PCD10 As Double, ByVal PCE16 As Double, ByRef PCL8 As Double, ByRef PCN8 As Double, ByRef PA_AN8 As Double)
        ' One arc-second in radians (π/648000), used as sin 1" in the convergence coefficients.
        Const Seg As Double = 0.00000484813681107636
        Dim PCA1 As String
        Dim PCA2A As Double
        Dim PCA2B As Double
        Dim PCA3 As Integer
        Dim PCA4 As String
        Dim PCA6A As Double
        Dim PCA6B As Double
        Dim PCA6C As Double
        Dim PCA6D As Double
        Dim PCA6E As Double
        Dim PCA6F As Double
        Dim PCA7E As Double
        Dim PCA8A As Double
        Dim PCA8B As Double
        Dim PCA8C As Double
        Dim PCA8DEC As Double
        Dim PCA9 As Double
        Dim PCA9A As Double
        Dim PCA10B As Double
        Dim PCA10D As Double
        Dim PCD1 As Double
        Dim PCD2 As Double
        Dim PCD3 As Double
        Dim PCD4 As Double
        Dim PCD5E As Double
        Dim PCD6A As Double
        Dim PCD6B As Double
        Dim PCD6C As Double
        Dim PCD6D As Double
        Dim PCD6E As Double
        Dim PCD6F As Double
        Dim PCD7 As Double
        Dim PCD8 As Double
        Dim PCD9 As Double
        Dim PCD11 As Double
        Dim PCD12 As Double
        Dim PCD14 As Double
        Dim PCD14a As Double
        Dim PCD15 As Double
        Dim PCD16b As Double
        Dim PCD17 As Double
        Dim PCD18 As Double
        Dim PCD19 As Double
        Dim PCD21 As Double
        Dim PCE1 As Double
        Dim PCE4 As Double
        Dim PCE5 As Double
        Dim PCE6 As Double
        Dim PCE7 As Double
        Dim PCE8 As Double
        Dim PCE9 As Double
        PI = 3.14159265358979
        PCA1 = PCA2
        PCA2A = PCA5
        PCA2B = PCD5
        PCA3 = PCD6
        PCA4 = PCA7
        PCA9 = PCA10
        PCA10B = PCD10
        'UTM
        PCA9A = (500000 - PCA9) * Sign(500000 - PCA9)
        ' Northing is measured down from the false northing 10,000,000, so this is the distance
        ' south of the equator and the latitude obtained is a southern magnitude.
        PCA10D = 10000000 - PCA10B
        'LONGITUDE
        PCA6A = 1 + 3 / 4 * (Math.Sqrt((PCA2A ^ 2) - (PCA2B ^ 2)) / PCA2A) ^ 2 + 45 / 64 * (Math.Sqrt((PCA2A ^ 2) - (PCA2B ^ 2)) / PCA2A) ^ 4 + 175 / 256 * (Math.Sqrt((PCA2A ^ 2) - (PCA2B ^ 2)) / PCA2A) ^ 6 + 11025 / 16384 * (Math.Sqrt((PCA2A ^ 2) - (PCA2B ^ 2)) / PCA2A) ^ 8 + 43659 / 65536 * (Math.Sqrt((PCA2A ^ 2) - (PCA2B ^ 2)) / PCA2A) ^ 10
        PCA6B = 3 / 4 * (Math.Sqrt((PCA2A ^ 2) - (PCA2B ^ 2)) / PCA2A) ^ 2 + 15 / 16 * (Math.Sqrt((PCA2A ^ 2) - (PCA2B ^ 2)) / PCA2A) ^ 4 + 525 / 512 * (Math.Sqrt((PCA2A ^ 2) - (PCA2B ^ 2)) / PCA2A) ^ 6 + 2205 / 2048 * (Math.Sqrt((PCA2A ^ 2) - (PCA2B ^ 2)) / PCA2A) ^ 8 + 72765 / 65536 * (Math.Sqrt((PCA2A ^ 2) - (PCA2B ^ 2)) / PCA2A) ^ 10
        PCA6C = 15 / 64 * (Math.Sqrt((PCA2A ^ 2) - (PCA2B ^ 2)) / PCA2A) ^ 4 + 105 / 256 * (Math.Sqrt((PCA2A ^ 2) - (PCA2B ^ 2)) / PCA2A) ^ 6 + 2205 / 4096 * (Math.Sqrt((PCA2A ^ 2) - (PCA2B ^ 2)) / PCA2A) ^ 8 + 10395 / 16384 * (Math.Sqrt((PCA2A ^ 2) - (PCA2B ^ 2)) / PCA2A) ^ 10
        PCA6D = 35 / 512 * (Math.Sqrt((PCA2A ^ 2) - (PCA2B ^ 2)) / PCA2A) ^ 6 + 315 / 2048 * (Math.Sqrt((PCA2A ^ 2) - (PCA2B ^ 2)) / PCA2A) ^ 8 + 31185 / 131072 * (Math.Sqrt((PCA2A ^ 2) - (PCA2B ^ 2)) / PCA2A) ^ 10
        PCA6E = 315 / 16384 * (Math.Sqrt((PCA2A ^ 2) - (PCA2B ^ 2)) / PCA2A) ^ 8 + 3465 / 65536 * (Math.Sqrt((PCA2A ^ 2) - (PCA2B ^ 2)) / PCA2A) ^ 10
        PCA6F = 639 / 131072 * (Math.Sqrt((PCA2A ^ 2) - (PCA2B ^ 2)) / PCA2A) ^ 10
        ' Meridian arc length per degree of latitude, A·a(1-e²)·π/180. Dividing the unscaled
        ' northing distance by it gives a first latitude estimate in degrees.
        PCA7E = PCA6A * PCA2A * (1 - (((PCA2A ^ 2) - (PCA2B ^ 2)) / PCA2A ^ 2)) * PI / 180
        ' 0.9996 is the UTM central scale factor, removed here to get true arc length.
        PCD6A = PCA10D / 0.9996 * (1 / PCA7E)
        'LATITUDE
        PCD1 = PCA6B * PCA2A * (1 - (((PCA2A ^ 2) - (PCA2B ^ 2)) / (PCA2A ^ 2))) / 2
        PCD2 = PCA6C * PCA2A * (1 - (((PCA2A ^ 2) - (PCA2B ^ 2)) / (PCA2A ^ 2))) / 4
        PCD3 = PCA6D * PCA2A * (1 - (((PCA2A ^ 2) - (PCA2B ^ 2)) / (PCA2A ^ 2))) / 6
        PCD4 = PCA6E * PCA2A * (1 - (((PCA2A ^ 2) - (PCA2B ^ 2)) / (PCA2A ^ 2))) / 8
        PCD5E = PCA6F * PCA2A * (1 - (((PCA2A ^ 2) - (PCA2B ^ 2)) / (PCA2A ^ 2))) / 10
        'L
        PCD6B = 1 / PCA7E * (PCA10D / 0.9996 + PCD1 * Math.Sin(2 * RADIANOS(PCD6A)) - PCD2 * Math.Sin(4 * RADIANOS(PCD6A)) + PCD3 * Math.Sin(6 * RADIANOS(PCD6A)) - PCD4 * Math.Sin(8 * RADIANOS(PCD6A)) + PCD5E * Math.Sin(10 * RADIANOS(PCD6A)))
        PCD6C = 1 / PCA7E * (PCA10D / 0.9996 + PCD1 * Math.Sin(2 * RADIANOS(PCD6B)) - PCD2 * Math.Sin(4 * RADIANOS(PCD6B)) + PCD3 * Math.Sin(6 * RADIANOS(PCD6B)) - PCD4 * Math.Sin(8 * RADIANOS(PCD6B)) + PCD5E * Math.Sin(10 * RADIANOS(PCD6B)))
        PCD6D = 1 / PCA7E * (PCA10D / 0.9996 + PCD1 * Math.Sin(2 * RADIANOS(PCD6C)) - PCD2 * Math.Sin(4 * RADIANOS(PCD6C)) + PCD3 * Math.Sin(6 * RADIANOS(PCD6C)) - PCD4 * Math.Sin(8 * RADIANOS(PCD6C)) + PCD5E * Math.Sin(10 * RADIANOS(PCD6C)))
        PCD6E = 1 / PCA7E * (PCA10D / 0.9996 + PCD1 * Math.Sin(2 * RADIANOS(PCD6D)) - PCD2 * Math.Sin(4 * RADIANOS(PCD6D)) + PCD3 * Math.Sin(6 * RADIANOS(PCD6D)) - PCD4 * Math.Sin(8 * RADIANOS(PCD6D)) + PCD5E * Math.Sin(10 * RADIANOS(PCD6D)))
        PCD6F = 1 / PCA7E * (PCA10D / 0.9996 + PCD1 * Math.Sin(2 * RADIANOS(PCD6E)) - PCD2 * Math.Sin(4 * RADIANOS(PCD6E)) + PCD3 * Math.Sin(6 * RADIANOS(PCD6E)) - PCD4 * Math.Sin(8 * RADIANOS(PCD6E)) + PCD5E * Math.Sin(10 * RADIANOS(PCD6E)))
        ' RADIANOS(x)*Sign(x) is |x| in radians, so the trig terms below use the absolute
        ' footpoint latitude.
        PCD7 = Math.Tan(RADIANOS(PCD6F) * Sign(PCD6F))
        ' 720·N^6, where N = a/sqrt(1-e² sin²φ) is the prime-vertical radius of curvature at the
        ' footpoint.
        PCD8 = 720 * (PCA2A / Math.Sqrt(1 - (((PCA2A ^ 2) - (PCA2B ^ 2)) / PCA2A ^ 2) * Math.Sin(RADIANOS(PCD6F)) ^ 2)) ^ 6
        'n
        PCA8DEC = 0.000277777777777777
        ' Sixth-order latitude coefficient. Sin of 1/3600 degree is sin 1", which converts to
        ' arc-seconds. 1.0024033635872278 is 1/0.9996^6, and 1E+36 is (10^6)^6 because the easting
        ' offset enters in units of 10^6 m.
        PCD9 = PCD7 / (PCD8 * Math.Sin(RADIANOS(PCA8DEC))) * (61 + 90 * (Math.Tan(RADIANOS(PCD6F) * Sign(PCD6F))) ^ 2 + 45 * Math.Tan(RADIANOS(PCD6F) * Sign(PCD6F)) ^ 4 + 107 * (Math.Sqrt((PCA2A ^ 2) - (PCA2B ^ 2)) / PCA2B) ^ 2 * (Math.Cos(RADIANOS(PCD6F) * Sign(PCD6F)) ^ 2) - 162 * (Math.Sqrt((PCA2A ^ 2) - (PCA2B ^ 2)) / PCA2B) ^ 2 * (Math.Sin(RADIANOS(PCD6F) * Sign(PCD6F)) ^ 2) - 45 * (Math.Sqrt((PCA2A ^ 2) - (PCA2B ^ 2)) / PCA2B) ^ 2 * (Math.Tan(RADIANOS(PCD6F) * Sign(PCD6F)) ^ 2) * (Math.Sin(RADIANOS(PCD6F) * Sign(PCD6F)) ^ 2)) * 1.0024033635872278 * 1.0E+36
        'ETA2
        PCA8DEC = 0.000277777777777777
        ' Second-order latitude coefficient, with e'² = (a²-b²)/b² in the bracket.
        ' 1.000800480256128 is 1/0.9996^2, and 1E+12 is (10^6)^2.
        PCD11 = Math.Tan(RADIANOS(PCD6F) * Sign(PCD6F)) / (2 * (PCA2A / Math.Sqrt(1 - (((PCA2A ^ 2) - (PCA2B ^ 2)) / PCA2A ^ 2) * Math.Sin(RADIANOS(PCD6F)) ^ 2)) ^ 2 * Math.Sin(RADIANOS(PCA8DEC))) * (1 + ((((PCA2A ^ 2) - (PCA2B ^ 2)) / PCA2B ^ 2)) * (Math.Cos(RADIANOS(PCD6F) * Sign(PCD6F))) ^ 2) * 1.000800480256128 * 1.0E+12
        'D
        'D4
        PCA8DEC = 0.000277777777777777
        ' Fourth-order latitude coefficient, scaled by 1/0.9996^4 and (10^6)^4. Here e' is written
        ' as sqrt(a²-b²)/b and then raised to powers.
        PCD12 = Math.Tan(RADIANOS(PCD6F) * Sign(PCD6F)) / (24 * (PCA2A / Math.Sqrt(1 - (((PCA2A ^ 2) - (PCA2B ^ 2)) / PCA2A ^ 2) * Math.Sin(RADIANOS(PCD6F)) ^ 2)) ^ 4 * Math.Sin(RADIANOS(PCA8DEC))) * (5 + 3 * (Math.Tan(RADIANOS(PCD6F) * Sign(PCD6F))) ^ 2 + 6 * (Math.Sqrt((PCA2A ^ 2) - (PCA2B ^ 2)) / PCA2B) ^ 2 * (Math.Cos(RADIANOS(PCD6F) * Sign(PCD6F))) ^ 2 - 6 * (Math.Sqrt((PCA2A ^ 2) - (PCA2B ^ 2)) / PCA2B) ^ 2 * (Math.Sin(RADIANOS(PCD6F) * Sign(PCD6F))) ^ 2 - 3 * (Math.Sqrt((PCA2A ^ 2) - (PCA2B ^ 2)) / PCA2B) ^ 4 * (Math.Cos(RADIANOS(PCD6F) * Sign(PCD6F))) ^ 4 - 9 * (Math.Sqrt((PCA2A ^ 2) - (PCA2B ^ 2)) / PCA2B) ^ 4 * (Math.Cos(RADIANOS(PCD6F) * Sign(PCD6F))) ^ 4 * (Math.Sin(RADIANOS(PCD6F) * Sign(PCD6F))) ^ 2) * 1.0016016012808964 * 1.0E+24
        'X
        PCD14a = 0.000001 * PCA9A
        ' With q = |ΔE|·10^-6, latitude in arc-seconds is φ'·3600 − VII q² + VIII q⁴ − D6 q⁶, then
        ' returned to degrees. For example, at E = 500000, q = 0 and the result equals the
        ' footpoint latitude.
        PCD14 = (PCD6F * 3600 - PCD11 * (PCD14a ^ 2) + PCD12 * (PCD14a ^ 4) - PCD9 * (PCD14a ^ 6)) / 3600
        PCL8 = PCD14
        'T
        'T4
        PCA8DEC = 0.000277777777777777
        ' Fifth-order longitude coefficient, sec φ / (120 N^5 sin 1") times a polynomial in tan²φ
        ' and e'², scaled by 1/0.9996^5 and (10^6)^5.
        PCD17 = (1 / Math.Cos(RADIANOS(PCD6F) * Sign(PCD6F))) / (120 * (PCA2A / Math.Sqrt(1 - (((PCA2A ^ 2) - (PCA2B ^ 2)) / PCA2A ^ 2) * Math.Sin(RADIANOS(PCD6F)) ^ 2)) ^ 5 * Math.Sin(RADIANOS(PCA8DEC))) * (5 + 28 * (Math.Tan(RADIANOS(PCD6F) * Sign(PCD6F))) ^ 2 + 24 * (Math.Tan(RADIANOS(PCD6F) * Sign(PCD6F))) ^ 4 + 6 * (((PCA2A ^ 2) - (PCA2B ^ 2)) / PCA2B ^ 2) * (Math.Cos(RADIANOS(PCD6F) * Sign(PCD6F))) ^ 2 + 8 * (((PCA2A ^ 2) - (PCA2B ^ 2)) / PCA2B ^ 2) * (Math.Sin(RADIANOS(PCD6F) * Sign(PCD6F))) ^ 2) * 1.002002402241793 * 1.0E+30
        'ETA4
        PCA8DEC = 0.000277777777777777
        ' First-order longitude coefficient, sec φ / (N sin 1"), scaled by 1/0.9996 and 10^6.
        PCD18 = (1 / Math.Cos(RADIANOS(PCD6F) * Sign(PCD6F))) / ((PCA2A / Math.Sqrt(1 - (((PCA2A ^ 2) - (PCA2B ^ 2)) / PCA2A ^ 2) * Math.Sin(RADIANOS(PCD6F)) ^ 2)) * Math.Sin(RADIANOS(PCA8DEC))) * 1.0004001600640255 * 1.0E+6
        'D6
        PCA8DEC = 0.000277777777777777
        ' Third-order longitude coefficient, scaled by 1/0.9996^3 and (10^6)^3.
        PCD16b = (1 / Math.Cos(RADIANOS(PCD6F) * Sign(PCD6F))) / (6 * (PCA2A / Math.Sqrt(1 - (((PCA2A ^ 2) - (PCA2B ^ 2)) / PCA2A ^ 2) * Math.Sin(RADIANOS(PCD6F)) ^ 2)) ^ 3 * Math.Sin(RADIANOS(PCA8DEC))) * (1 + 2 * (Math.Tan(RADIANOS(PCD6F) * Sign(PCD6F))) ^ 2 + ((((PCA2A ^ 2) - (PCA2B ^ 2)) / PCA2B ^ 2)) * (Math.Cos(RADIANOS(PCD6F) * Sign(PCD6F))) ^ 2) * 1.001200960640384 * 1.0E+18
        'XI
        PCD15 = (PCD18 * PCD14a - PCD16b * (PCD14a ^ 3) + PCD17 * (PCD14a ^ 5)) / 3600
        ' PCD15 is the longitude offset in degrees. Eastings above 500000 lie east of the central
        ' meridian, so the offset is subtracted from the meridian's magnitude; otherwise it is
        ' added. For example, meridian 51 with easting 400000 gives 51 + offset, which is further
        ' west.
        If PCA9 > 500000 Then
            PCD19 = (PCA3 * Sign(PCA3)) - PCD15
        Else
            PCD19 = (PCA3 * Sign(PCA3)) + PCD15
        End If
        PCN8 = PCD19
        'GAMMA
        PCA8A = Math.Tan(RADIANOS(PCD6F)) / (15 * (PCA2A / Math.Sqrt(1 - (Math.Sqrt(PCA2A ^ 2 - PCA2B ^ 2) / PCA2A) ^ 2 * Math.Sin(RADIANOS(PCD6F)) ^ 2)) ^ 5 * Seg) * (2 + 5 * (Math.Tan(RADIANOS(PCD6F)) ^ 2) + 3 * (Math.Tan(RADIANOS(PCD6F)) ^ 4)) * 1.002002402241793 * 1.0E+30
        'MI
        PCA8B = Math.Tan(RADIANOS(PCD6F)) / (PCA2A / Math.Sqrt(1 - (Math.Sqrt(PCA2A ^ 2 - PCA2B ^ 2) / PCA2A) ^ 2 * Math.Sin(RADIANOS(PCD6F)) ^ 2) * Seg) * 1.0004001600640255 * 1.0E+6
        'S
        'S3
        PCA8C = Math.Tan(RADIANOS(PCD6F)) / (3 * (PCA2A / Math.Sqrt(1 - (Math.Sqrt(PCA2A ^ 2 - PCA2B ^ 2) / PCA2A) ^ 2 * Math.Sin(RADIANOS(PCD6F)) ^ 2)) ^ 3 * Seg) * (1 + (Math.Tan(RADIANOS(PCD6F))) ^ 2 - (Math.Sqrt(PCA2A ^ 2 - PCA2B ^ 2) / PCA2B) ^ 2 * (Math.Cos(RADIANOS(PCD6F))) ^ 2 - 2 * (Math.Sqrt(PCA2A ^ 2 - PCA2B ^ 2) / PCA2B) ^ 4 * (Math.Cos(RADIANOS(PCD6F))) ^ 4) * 1.001200960640384 * 1.0E+18
        'COEFICIENTE DE REDUÇÁO EM ESCALA
        PCE4 = 0.9996
        PCE5 = 1
        PCE6 = Math.Cos(RADIANOS(PCD14))
        PCE7 = PCD19 - (PCA3 * Sign(PCA3))
        PCE8 = PCE4 / Math.Sqrt(PCE5 - (PCE6 * Math.Sin(RADIANOS(PCE7))) ^ 2)
        PCE9 = PCA2A * Math.Sqrt(1 - (PCA2A ^ 2 - PCA2B ^ 2) / (PCA2A ^ 2)) / (1 - (PCA2A ^ 2 - PCA2B ^ 2) / PCA2A ^ 2 * (Math.Sin(RADIANOS(PCD14))) ^ 2)
        PCE1 = (PCE9 / (PCE9 + PCE16)) * PCE8
        ' Convergence is XII q − XIII q³ + C5 q⁵ over 3600, using PCA8B, PCA8C and PCA8A, which
        ' carry sin 1" as Seg and the same 1/0.9996^n and 10^6n scaling. It is negative east of
        ' the central meridian and positive otherwise; on the meridian it is zero.
        If PCA9 > 500000 Then
            PCD21 = (((PCA8B * PCD14a) - (PCA8C * (PCD14a ^ 3)) + (PCA8A * (PCD14a ^ 5))) / 3600) * -1
        Else
            PCD21 = ((PCA8B * PCD14a) - (PCA8C * (PCD14a ^ 3)) + (PCA8A * (PCD14a ^ 5))) / 3600
        End If
        PA_AN8 = PCD21
    End Sub

    ''' <summary>
    ''' Degrees to radians, with π computed as 4·atan(1). The ByRef argument is only read.
    ''' </summary>
    Private Function RADIANOS(ByRef ANGG As Double) As Double
        RADIANOS = ANGG * (4 * Math.Atan(1) / 180)
    End Function

    ''' <summary>
    ''' Radians to degrees, the inverse of RADIANOS.
    ''' </summary>
    Private Function GRAUS(ByRef ANGR As Double) As Double
        GRAUS = ANGR * (180 / (4 * Math.Atan(1)))
    End Function

    ''' <summary>
    ''' Formats decimal degrees as D°MM'SS" text. NCD 0 to 6 sets the number of seconds decimals,
    ''' and −1 shows degrees and minutes only. ISTR "LAT" or "LON" appends a hemisphere letter; any
    ''' other value prefixes a minus for negative input.
    ''' </summary>
    Public Function FCDEGGMS(ByVal ANGDEC As Double, ByVal NCD As Integer, ByVal ISTR As String) As String
        Dim I As Double
        Dim J As Double
        Dim K As Double
        Dim ANGD As Double
        Dim ANGCD As String
        Dim ANGCS As String
        Dim ANGCM As String
        Dim ANG1 As String
        ANGD = ANGDEC
        ' Fix truncates toward zero, so for negative angles I, J and K are all zero or negative.
        ' That is why Abs is applied to each part rather than to the input.
        I = Fix(ANGD)
        J = Fix((ANGD - I) * 60)
        K = ((ANGD - I) * 60 - J) * 60
        ANGCD = Math.Abs(I)
        ANGCM = Format(Math.Abs(J), "00")    '……………………………………………… MINUTOS COM DUAS CASAS
        ' An NCD outside −1 to 6 leaves the seconds empty. A value above 6 still gets the closing
        ' quote below, but a value below −1 does not.
        ANGCS = ""
        If NCD = -1 Then
            ANGCS = ""
        End If
        If NCD = 0 Then
            ANGCS = Format(Math.Abs(K), "00")
        End If
        If NCD = 1 Then
            ANGCS = Format(Math.Abs(K), "00.0")
        End If
        If NCD = 2 Then
            ANGCS = Format(Math.Abs(K), "00.00")
        End If
        If NCD = 3 Then
            ANGCS = Format(Math.Abs(K), "00.000")
        End If
        If NCD = 4 Then
            ANGCS = Format(Math.Abs(K), "00.0000")
        End If
        If NCD = 5 Then
            ANGCS = Format(Math.Abs(K), "00.00000")
        End If
        If NCD = 6 Then
            ANGCS = Format(Math.Abs(K), "00.000000")
        End If
        ' Formatting can round seconds up to "60", so carry into minutes and then degrees.
        ' Example: 45.999999 with NCD 0 gives I 45, J 59, K ≈ 59.9964, formatted "60", so the text
        ' becomes 46°00'00". With NCD −1 no carry happens and minutes stay truncated.
        If ANGCS.StartsWith("60") Then
            ANGCS = "00" + ANGCS.Substring(2)
            ANGCM = Format(Math.Abs(J) + 1, "00")
            If ANGCM = "60" Then
                ANGCM = "00"
                ANGCD = Math.Abs(I) + 1
            End If
        End If
        If NCD > -1 Then
            ANGCS = ANGCS + """"
        End If
        ' Forces a comma decimal separator whatever culture Format used.
        ANGCS = Replace(ANGCS, ".", ",")
        ' Under Option Compare Text the ISTR matches are case-insensitive.
        Select Case True
            Case ISTR = "LAT"
                ANG1 = "S"
                ' Only strictly positive values get N (or E below), so an angle of exactly zero is
                ' labeled S or W.
                If ANGDEC > 0 Then
                    ANG1 = "N"
                End If
                FCDEGGMS = ANGCD + "°" + ANGCM + "'" + ANGCS + ANG1
            Case ISTR = "LON"
                ANG1 = "W"
                If ANGDEC > 0 Then
                    ANG1 = "E"
                End If
                FCDEGGMS = ANGCD + "°" + ANGCM + "'" + ANGCS + ANG1
            Case Else
                ANG1 = ""
                If ANGDEC < 0 Then
                    ANG1 = "-"
                End If
                FCDEGGMS = ANG1 + ANGCD + "°" + ANGCM + "'" + ANGCS
        End Select
    End Function

    ''' <summary>
    ''' Returns the azimuth of the side from vertex II−1 to vertex II as text with NCDA seconds
    ''' decimals. Coordinates come from XCOORDX and XCOORDY parsed with Val. Vertex 0 has no
    ''' predecessor and yields 0.
    ''' </summary>
    Public Function FAZMT(ByVal II As Integer) As String
        Dim XXA As Double
        Dim XYA As Double
        Dim XXP As Double
        Dim XYP As Double
        Dim XAZMG As Double
        If II = 0 Then
            XAZMG = 0
            GoTo FINALIZA_FAZMT
        End If
        XXA = Val(XCOORDX(II))
        XYA = Val(XCOORDY(II))
        XXP = Val(XCOORDX(II - 1))
        XYP = Val(XCOORDY(II - 1))
        ' 450 − atan(dy/dx) turns an angle measured counterclockwise from east into one measured
        ' clockwise from north, and dx < 0 adds 180 for the opposite quadrants. Raw values stay
        ' between 360 and 720, so one subtraction of 360 suffices. Example: dx 1, dy 1 gives 405 →
        ' 45; dx −1, dy 1 gives 675 → 315.
        If XXA - XXP < 0 Then
            XAZMG = 450 - GRAUS(Math.Atan((XYA - XYP) / (XXA - XXP))) + 180
            GoTo NAO
        Else
            XAZMG = 450 - GRAUS(Math.Atan((XYA - XYP) / (XXA - XXP)))
            GoTo NAO
        End If
NAO:
        ' Exactly 360 is kept. For instance, dx = 0 with dy > 0 makes dy/dx +Infinity, atan gives
        ' 90°, and the result stays 360.
        If XAZMG > 360 Then
            XAZMG = XAZMG - 360
        End If
FINALIZA_FAZMT:
        FAZMT = FCDEGGMS(XAZMG, NCDA, "")
    End Function

    ''' <summary>
    ''' XSGL values other than 1 or 2 leave all local results untouched.
    ''' </summary>
    Private Sub CALCULA_LOCAL_SGL()
        Select Case True
            Case Me.XSGL = 1
                Call CALCULA_LOCAL_SGL1()  'TRABALHANDO COM COORDENADAS GEODÉSICAS
            Case Me.XSGL = 2
                Call CALCULA_LOCAL_SGL2()  'TRABALHANDO COM COORDENADAS PLANAS
        End Select
    End Sub

    ''' <summary>
    ''' Sends geodetic vertices to ModXSGL, converts them to local topographic coordinates, and
    ''' copies coordinates, distances, azimuths, perimeter and areas back as text.
    ''' </summary>
    Private Sub CALCULA_LOCAL_SGL1()
        ModXSGL.XCells13 = Val(ComboBox4.Text) * -1 'MERIDIANO CENTRAL (GRAUS, NEGATIVO = OESTE)
        ModXSGL.XCells15 = 2    'HEMISFERIO (2 = SUL)
        ModXSGL.XNCDA = NCDA
        'CADA LADO REPRESENTA A POSIÇÃO DE UM VERTICE QUE DEFINE A POLIGONAL A SER CALCULA A AREA, DE TAL FORMA QUE DEVE-SE REPETIR AS COORDENADAS DO INICIAL PARA FECHAR A POLIGONAL POR EXEMPLO ---
        'XCellsI2(0)  --------------------> VERTICE 1
        'XCellsI2(1)  --------------------> VERTICE 2
        'XCellsI2(2)  --------------------> VERTICE 3
        'XCellsI2(3)  --------------------> VERTICE 4
        'XCellsI2(4)  --------------------> VERTICE INICIAL PARA FECHAR A POLIGONAL
        ModXSGL.XCELLNPT = XNPT - 1
        ' Sends indices 0 to XNPT−2 only; the form's last entry is not passed.
        For I = 0 To ModXSGL.XCELLNPT - 1
            ModXSGL.XCellsI2(I) = XCOORDX(I) 'X OU Longitude em GD.GG
            ModXSGL.XCellsI4(I) = XCOORDY(I) 'Y OU Latitude em GD.GG
            ModXSGL.XCellsI6(I) = XCOORDZ(I) 'Z OU ALTITUDE   --> 1 metro
        Next I
        ' Reads XCellsI2, XCellsI4 and XCellsI6 and fills XCellsI16 to XCellsI20 plus the
        ' perimeter and area fields. It must therefore run after the input loop and before any
        ' result is read.
        ModXSGL.ConvertLatLonAltToSgl1()
        For I = 0 To ModXSGL.XCELLNPT - 1
            XCOORDTLX(I) = ModXSGL.XCellsI16(I).ToString("F" & NCDC) 'X3 OU Longitude
            XCOORDTLY(I) = ModXSGL.XCellsI17(I).ToString("F" & NCDC) 'Y3 OU Latitude
            XCOORDTLZ(I) = ModXSGL.XCellsI18(I).ToString("F" & NCDC) 'Z3 OU ALTITUDE
            XDISTUTM(I) = ""
            XDISTTL(I) = ModXSGL.XCellsI20(I).ToString("F" & NCDD) 'DISTANCIA
            XAZMUTM(I) = ""
            XAZMTL(I) = ModXSGL.XCellsI19(I) 'AZIMUTE
        Next I
        ' Index XCELLNPT closes the output polygon with a copy of the first converted vertex.
        XCOORDTLX(ModXSGL.XCELLNPT) = ModXSGL.XCellsI16(0).ToString("F" & NCDC) 'X3 OU Longitude
        XCOORDTLY(ModXSGL.XCELLNPT) = ModXSGL.XCellsI17(0).ToString("F" & NCDC) 'Y3 OU Latitude
        XCOORDTLZ(ModXSGL.XCELLNPT) = ModXSGL.XCellsI18(0).ToString("F" & NCDC) 'Z3 OU ALTITUDE
        XPERILOCAL = ModXSGL.XCells111.ToString("F2")
        XAREALOCHA = ModXSGL.XCells19.ToString("F4")
        XAREALOCM2 = ModXSGL.XCells191.ToString("F2")
        ' Replaces comma with dot so perimeter and areas use a dot whatever culture ToString used,
        ' the opposite of FCDEGGMS.
        XPERILOCAL = Replace(XPERILOCAL, ",", ".")
        XAREALOCHA = Replace(XAREALOCHA, ",", ".")
        XAREALOCM2 = Replace(XAREALOCM2, ",", ".")
    End Sub

    ''' <summary>
    ''' Same flow as CALCULA_LOCAL_SGL1, but vertices arrive as UTM and are first converted to
    ''' geodetic degrees.
    ''' </summary>
    Private Sub CALCULA_LOCAL_SGL2()
        ModXSGL.XCells13 = Val(ComboBox4.Text) * -1 'MERIDIANO CENTRAL (GRAUS, NEGATIVO = OESTE)
        ModXSGL.XCells15 = 2    'HEMISFERIO (2 = SUL)
        ModXSGL.XNCDA = NCDA
        'CADA LADO REPRESENTA A POSIÇÃO DE UM VERTICE QUE DEFINE A POLIGONAL A SER CALCULA A AREA, DE TAL FORMA QUE DEVE-SE REPETIR AS COORDENADAS DO INICIAL PARA FECHAR A POLIGONAL POR EXEMPLO ---
        'XCellsI2(0)  --------------------> VERTICE 1
        'XCellsI2(1)  --------------------> VERTICE 2
        'XCellsI2(2)  --------------------> VERTICE 3
        'XCellsI2(3)  --------------------> VERTICE 4
        'XCellsI2(4)  --------------------> VERTICE INICIAL PARA FECHAR A POLIGONAL
        ModXSGL.XCELLNPT = XNPT - 1
        For I = 0 To ModXSGL.XCELLNPT - 1
            ' CONVERTE_UTMGEO works through shared fields, so VUTMX and VUTMY must be set before
            ' each call. VLODEC and VLADEC must be read straight after, before the next point
            ' overwrites them.
            VUTMX = XCOORDX(I)  'X OU COORDENADA EM UTM
            VUTMY = XCOORDY(I)  'Y OU COORDENADAS EM UTM
            CONVERTE_UTMGEO()
            ModXSGL.XCellsI2(I) = VLODEC 'X OU Longitude em GD.GGGGGG
            ModXSGL.XCellsI4(I) = VLADEC 'Y OU Latitude em GD.GGGGGG
            ModXSGL.XCellsI6(I) = XCOORDZ(I) 'Z OU ALTITUDE   --> 1 metro
        Next I
        ' The UTM path uses ConvertLatLonAltToSgl2 rather than ConvertLatLonAltToSgl1.
        ModXSGL.ConvertLatLonAltToSgl2()
        For I = 0 To ModXSGL.XCELLNPT - 1
            XCOORDTLX(I) = ModXSGL.XCellsI16(I).ToString("F" & NCDC) 'X3 OU Longitude
            XCOORDTLY(I) = ModXSGL.XCellsI17(I).ToString("F" & NCDC) 'Y3 OU Latitude
            XCOORDTLZ(I) = ModXSGL.XCellsI18(I).ToString("F" & NCDC) 'Z3 OU ALTITUDE
            XDISTUTM(I) = ""
            XDISTTL(I) = ModXSGL.XCellsI20(I).ToString("F" & NCDD) 'DISTANCIA
            XAZMUTM(I) = ""
            XAZMTL(I) = ModXSGL.XCellsI19(I) 'AZIMUTE
        Next I
        XCOORDTLX(ModXSGL.XCELLNPT) = ModXSGL.XCellsI16(0).ToString("F" & NCDC) 'X3 OU Longitude
        XCOORDTLY(ModXSGL.XCELLNPT) = ModXSGL.XCellsI17(0).ToString("F" & NCDC) 'Y3 OU Latitude
        XCOORDTLZ(ModXSGL.XCELLNPT) = ModXSGL.XCellsI18(0).ToString("F" & NCDC) 'Z3 OU ALTITUDE
        XPERILOCAL = ModXSGL.XCells111.ToString("F2")
        XAREALOCHA = ModXSGL.XCells19.ToString("F4")
        XAREALOCM2 = ModXSGL.XCells191.ToString("F2")
        XPERILOCAL = Replace(XPERILOCAL, ",", ".")
        XAREALOCHA = Replace(XAREALOCHA, ",", ".")
        XAREALOCM2 = Replace(XAREALOCM2, ",", ".")
    End Sub

    ''' <summary>
    ''' Same XSGL dispatch for the geodetic and UTM variants. Other values do nothing.
    ''' </summary>
    Private Sub CALCULA_LOCAL_SGL_IA()
        Select Case True
            Case Me.XSGL = 1
                Call CALCULA_LOCAL_SGL_GEO_IA()  'TRABALHANDO COM COORDENADAS GEODÉSICAS
            Case Me.XSGL = 2
                Call CALCULA_LOCAL_SGL_UTM_IA()  'TRABALHANDO COM COORDENADAS PLANAS
        End Select
    End Sub
End Class
