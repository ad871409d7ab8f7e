' Converts coordinates between geographic degrees-minutes-seconds and UTM easting/northing on one
' of four reference ellipsoids, inside a dialog hosted by the Gscad application. The calculate
' button dispatches on ICONV. CALCULA_GEOUTM reads the DMS boxes and writes the UTM boxes.
' CALCULA_UTMGEO writes the DMS boxes and module fields, which CALCULA_CONVERGENCIA_FATORDEESCALA
' then turns into meridian convergence and scale factor; both directions use Krüger series in the
' third flattening. Choosing "UTM -> Geografica" hides this form and opens FormCONVUTMGEO modally,
' while the action buttons store a mode number in XTIPO plus the last UTM text in the registry and
' close. Text comparison mode makes the N/S/E/W string tests case-insensitive.
Option Compare Text

Imports System.Runtime.InteropServices.Marshal
Imports Microsoft.Win32
Imports Gssoft.Gscad.Runtime
Imports Gssoft.Gscad.DatabaseServices
Imports Gssoft.Gscad.ApplicationServices
Imports Gssoft.Gscad.EditorInput
Imports Gssoft.Gscad.Geometry

''' <summary>
''' Form state lives in fields shared across handlers: combo indices chosen by the user, FLAGCALCULA
''' as a guard for the UTM text handlers, and the VV* results of the last UTM-to-geographic run,
''' which the convergence routine and the report read.
''' </summary>
Public Class FormCONVGEOUTM

    ' CONVERTE DE UTM PARA GEOGRAFICA 
    ' CONVERTE DE GEOGRAFICA PARA UTM 

    Dim PI As Double
    Dim XFATORESCALA As String

    'VARIAVEIS PARA CONVERÇÃO
    Dim XLCONV(1) As String
    ''' <summary>
    ''' Item order is the datum index: 0 to 3 pick the ellipsoid axes in both conversion routines.
    ''' </summary>
    Dim XLDATUM(3) As String
    Dim XLNS(1) As String
    Dim XLEW(1) As String
    ''' <summary>
    ''' Central-meridian magnitudes in degrees, 6° apart; the E/W choice in ComboBox3 supplies the
    ''' sign when one is used.
    ''' </summary>
    Dim XLMC(7) As String
    ''' <summary>
    ''' Selected datum index; kept in step with ComboBox2 by its TextChanged handler, read by
    ''' CALCULA_GEOUTM and passed to CALCULA_UTMGEO.
    ''' </summary>
    Dim IDATUM As Short
    ''' <summary>
    ''' Starting index of ComboBox3 (1 = W), the side of the central meridian for UTM input.
    ''' </summary>
    Dim IMC As Short

    ''' <summary>
    ''' Index of the hemisphere combo ComboBox4 used with UTM input; 1 = S.
    ''' </summary>
    Dim IHE As Short
    ''' <summary>
    ''' ILX and ILY mirror the E/W and N/S combos of the geographic input (ComboBox5, ComboBox6);
    ''' the calculation reads the combo text itself.
    ''' </summary>
    Dim ILX As Short
    Dim ILY As Short


    ''' <summary>
    ''' True while the code itself writes result fields; the TXTUTMX/TXTUTMY TextChanged handlers
    ''' skip their clearing while it is set, so a geographic-to-UTM result does not erase the DMS
    ''' input it came from.
    ''' </summary>
    Dim FLAGCALCULA As Boolean

    ''' <summary>
    ''' Signed decimal latitude/longitude of the last UTM-to-geographic result; CMDCALCULA passes
    ''' them to the convergence routine right after CALCULA_UTMGEO sets them.
    ''' </summary>
    Dim VVLATDEC As Double
    Dim VVLONDEC As Double
    ''' <summary>
    ''' Hemisphere letters read from ComboBox4 and ComboBox3 at calculate time; they choose the
    ''' signs in the DMS output strings.
    ''' </summary>
    Dim VVNS As String
    Dim VVEW As String

    ''' <summary>
    ''' Formatted meridian convergence and scale factor produced by
    ''' CALCULA_CONVERGENCIA_FATORDEESCALA.
    ''' </summary>
    Dim VVCM As String
    Dim VVFE As String

    ''' <summary>
    ''' DMS texts of the last result: the ...GMS1 strings end with the hemisphere letter, the
    ''' ...GMS2 strings carry a leading minus for S or W instead.
    ''' </summary>
    Dim VVLATGMS1 As String
    Dim VVLATGMS2 As String
    Dim VVLONGMS1 As String
    Dim VVLONGMS2 As String

    Private Sub FormCONVGEOUTM_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        ' Cleared first, so writes to the UTM boxes during loading let their TextChanged handlers
        ' blank the geographic fields.
        FLAGCALCULA = False

        ' carrega combos
        'tipo de conversao
        XLCONV(0) = "Geografica -> UTM"
        XLCONV(1) = "UTM -> Geografica"
        ' ICONV selects the direction: 0 is geographic to UTM, 1 is UTM to geographic. Setting
        ' SelectedIndex below raises ComboBox1_SelectedIndexChanged, which loads the sample DMS
        ' values.
        ICONV = 0

        ComboBox1.Items.AddRange(XLCONV)
        ComboBox1.SelectedIndex = ICONV


        'carrega datum
        XLDATUM(0) = "SAD-69"
        XLDATUM(1) = "Córrego Alegre"
        XLDATUM(2) = "WGS-84"
        XLDATUM(3) = "SIRGAS2000"
        ' Default datum is SIRGAS2000; setting the combo index also raises its TextChanged
        ' handler, which writes the same index back into IDATUM.
        IDATUM = 3

        ComboBox2.Items.AddRange(XLDATUM)
        ComboBox2.SelectedIndex = IDATUM


        'carrega N S
        XLNS(0) = "N"
        XLNS(1) = "S"
        IHE = 1

        ComboBox4.Items.AddRange(XLNS)
        ComboBox4.SelectedIndex = IHE


        'carrega E W
        XLEW(0) = "E"
        XLEW(1) = "W"
        IMC = 1

        ComboBox3.Items.AddRange(XLEW)
        ComboBox3.SelectedIndex = IMC

        'carrega fuso
        XLMC(0) = "33"
        XLMC(1) = "39"
        XLMC(2) = "45"
        XLMC(3) = "51"
        XLMC(4) = "57"
        XLMC(5) = "63"
        XLMC(6) = "69"
        XLMC(7) = "75"

        ComboBox7.Items.AddRange(XLMC)
        ' Default central meridian 45; with W this is zone 23 by the rule in
        ' ComboBox7_SelectedIndexChanged.
        ComboBox7.Text = "45"


        ' PI is used by the degree/radian conversions inside both projection routines; DEGGMS and
        ' GMSDEG reassign it as 4·atan(1).
        PI = 3.14159265358979


        IHE = 1

        ComboBox4.Text = XLNS(IHE)

        ' Geographic-input hemispheres default to W and S, the sides the sample DMS values are
        ' read with.
        ILX = 1
        ILY = 1

        ComboBox5.Items.AddRange(XLEW)
        ComboBox6.Items.AddRange(XLNS)
        ComboBox5.SelectedIndex = ILX
        ComboBox6.SelectedIndex = ILY


        ' lê variaveis registro do sistema
        LE_VAR_REGX()

        ' Modes 1 and 2 are stored by BTSELEPT and BTINDIPT. Setting index 1 runs
        ' ComboBox1_SelectedIndexChanged at once, which hides this form and shows FormCONVUTMGEO
        ' modally; the saved UTM text is copied into the boxes only after that dialog returns.
        If XTIPO = 1 Or XTIPO = 2 Then

            ' seleciona 
            ICONV = 1
            ComboBox1.SelectedIndex = ICONV
            TXTUTMX.Text = XUTMX
            TXTUTMY.Text = XUTMY


        End If

        Me.Text = Me.Text & INFORMAFW()

    End Sub


    ''' <summary>
    ''' Switches direction: clears the report, loads sample input for the chosen direction and, for
    ''' UTM to geographic, hands over to FormCONVUTMGEO.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged

        RTCONV.Text = ""

        ICONV = ComboBox1.SelectedIndex

        ' Sample DMS input, interpreted with whatever hemispheres ComboBox5 and ComboBox6 hold at
        ' calculate time.
        If ICONV = 0 Then

            TXTLOG.Text = "38"
            TXTLOM.Text = "18"
            TXTLOS.Text = "57.660"

            TXTLAG.Text = "5"
            TXTLAM.Text = "2"
            TXTLAS.Text = "29.430"

            'posiciona foco
            TXTLOG.Focus()

        End If


        ' Writing these boxes runs the UTM TextChanged handlers, which blank the geographic fields
        ' because FLAGCALCULA is False.
        If ICONV = 1 Then


            TXTUTMX.Text = "762300.000"
            TXTUTMY.Text = "7468000.000"

            ' posiciona foco
            TXTUTMX.Focus()


        End If

        ' Runs after the sample values are written; ShowModalDialog blocks until the dialog
        ' closes, and this form stays hidden meanwhile.
        If ICONV = 1 Then

            Me.Hide()
            Dim FormCONVUTMGEO As New FormCONVUTMGEO

            Gssoft.Gscad.ApplicationServices.Application.ShowModalDialog(FormCONVUTMGEO)

        End If

    End Sub

    ''' <summary>
    ''' Dispatches on ICONV; BTMARCAPT is enabled here once a geographic-to-UTM result exists.
    ''' </summary>
    Private Sub CMDCALCULA_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMDCALCULA.Click

        If ICONV = 0 Then

            ' chama rotina de calculo de conversao
            CALCULA_GEOUTM()

            ' habilita botao selecionado para marcar na tela o ponto
            BTMARCAPT.Enabled = True

        End If


        ' Order matters: CALCULA_UTMGEO sets VVLATDEC and VVLONDEC, which the convergence call
        ' then reads. Val reads a leading number with '.' as the decimal point and gives 0 for
        ' non-numeric text; Fix drops any fraction from the central meridian.
        If ICONV = 1 Then

            ' obtem 
            VVNS = ComboBox4.Text
            VVEW = ComboBox3.Text

            ' chama rotina de calculo de conversao
            CALCULA_UTMGEO(IDATUM, Val(TXTUTMY.Text), Val(TXTUTMX.Text), Fix(Val(ComboBox7.Text)), VVNS, VVEW)

            ' chama rotina de calculo fator de escala e convergencia
            CALCULA_CONVERGENCIA_FATORDEESCALA(VVLATDEC, VVLONDEC, VVNS, VVEW)

        End If

    End Sub

    ''' <summary>
    ''' Inverse transverse Mercator from northing/easting to latitude/longitude. XMC is the
    ''' central-meridian magnitude, and XNS/XEW give the hemisphere and the meridian's side. Results
    ''' go to the DMS boxes, VVLATDEC/VVLONDEC, the DMS strings and RTCONV.
    ''' </summary>
    Private Sub CALCULA_UTMGEO(ByVal XIDATUM As Integer, ByVal XUTMN As Double, ByVal XUTME As Double, ByVal XMC As Integer, ByVal XNS As String, ByVal XEW As String)

        ' se for utm gera retorno em grau decimal

        Dim XUTMNL As Double
        Dim XUTMEL As Double
        Dim ZMC As Integer
        Dim ZNS As Integer

        XUTMNL = XUTMN
        XUTMEL = XUTME
        ZMC = XMC
        ' Central meridian becomes signed degrees, e.g. 45 with W gives -45; any other letter
        ' leaves it positive.
        If XEW = "W" Then ZMC = ZMC * -1
        If XEW = "E" Then ZMC = ZMC

        ' Norte NS(1)  se N = 1 se S =-1

        If XNS = "N" Then ZNS = 1
        If XNS = "S" Then ZNS = -1

        Dim XRX As Double
        Dim XRY As Double

        ' Semi-major (XRX) and semi-minor (XRY) axes in metres; only indices 0 to 3 set them, in
        ' the order of XLDATUM.
        If XIDATUM = 0 Then ' SAD69
            XRX = 6378160.000
            XRY = 6356774.719195306
        End If


        If XIDATUM = 1 Then ' CORREGO ALEGRE
            XRX = 6378388.000
            XRY = 6356911.946127950
        End If

        If XIDATUM = 2 Then ' WGS84

            XRX = 6378137.000
            XRY = 6356752.314245179

        End If


        If XIDATUM = 3 Then ' SIRGAS2000

            XRX = 6378137.000
            XRY = 6356752.314140360

        End If

        Dim VVESQUA As Double
        Dim VVEXC As Double
        Dim Y0 As Double
        Dim M As Double
        Dim K0 As Double
        Dim VVN3 As Double
        Dim X0 As Double

        ' First eccentricity e = √(1 − (b/a)²); VVEXC holds the same value for the later Newton
        ' steps.
        VVESQUA = Math.Sqrt(1 - Math.Pow(XRY / XRX, 2))
        VVEXC = VVESQUA
        Y0 = 0 ' N= 10.000.000,00m, S=0.000,00 m
        M = 0.9996 ' fator de escala
        K0 = M
        VVN3 = (1 - Math.Sqrt(1 - VVESQUA * VVESQUA)) / (1 + Math.Sqrt(1 - VVESQUA * VVESQUA))
        X0 = 500000 ' 500.000,00m

        Dim VVEFLATE As Double

        ' Third flattening n = (a − b)/(a + b); for WGS-84, n ≈ 0.00167922.
        VVEFLATE = (XRX - XRY) / (XRX + XRY)

        Dim AP As Double
        ' Rectifying radius A from its series in n; for WGS-84, A ≈ 6,367,449.146 m, so k0·A ≈
        ' 6,364,902.17 m.
        AP = XRX / (1 + VVEFLATE) * (1 + (1 / 4) * VVEFLATE ^ 2 + (1 / 64) * VVEFLATE ^ 4 + (1 / 256) * VVEFLATE ^ 6 + (25 / 16384) * VVEFLATE ^ 8 + (49 / 65536) * VVEFLATE ^ 10)


        ' P2 to P14 are the Krüger β coefficients, series in n up to n^10, that map projected ξ, η
        ' back to ξ′, η′ on the conformal sphere.
        Dim P2 As Double

        ' calculo de 1/R
        P2 = 0.5 * VVEFLATE - (2 / 3) * VVEFLATE ^ 2 + (37 / 96) * VVEFLATE ^ 3 - (1 / 360) * VVEFLATE ^ 4 - (81 / 512) * VVEFLATE ^ 5 + (96199 / 604800) * VVEFLATE ^ 6 - (5406467 / 38707200) * VVEFLATE ^ 7 + (7944359 / 67737600) * VVEFLATE ^ 8 - (7378753979 / 97542144000) * VVEFLATE ^ 9 + (25123531261 / 804722688000) * VVEFLATE ^ 10
        Dim P4 As Double
        P4 = (1 / 48) * VVEFLATE ^ 2 + (1 / 15) * VVEFLATE ^ 3 - (437 / 1440) * VVEFLATE ^ 4 + (46 / 105) * VVEFLATE ^ 5 - (1118711 / 3870720) * VVEFLATE ^ 6 + (51841 / 1209600) * VVEFLATE ^ 7 + (24749483 / 348364800) * VVEFLATE ^ 8 - (115295683 / 1397088000) * VVEFLATE ^ 9 + (5487737251099 / 51502252032000) * VVEFLATE ^ 10
        Dim P6 As Double
        P6 = (17 / 480) * VVEFLATE ^ 3 - (37 / 840) * VVEFLATE ^ 4 - (209 / 4480) * VVEFLATE ^ 5 + (5569 / 90720) * VVEFLATE ^ 6 + (9261899 / 58060800) * VVEFLATE ^ 7 - (6457463 / 17740800) * VVEFLATE ^ 8 + (2473691167 / 9289728000) * VVEFLATE ^ 9 - (852549456073 / 20922789888000) * VVEFLATE ^ 10
        Dim P8 As Double
        P8 = (4397 / 161280) * VVEFLATE ^ 4 - (11 / 504) * VVEFLATE ^ 5 - (830251 / 7257600) * VVEFLATE ^ 6 + (466511 / 2494800) * VVEFLATE ^ 7 + (324154477 / 7664025600) * VVEFLATE ^ 8 - (937932223 / 3891888000) * VVEFLATE ^ 9 - 0.017036401873367607 * VVEFLATE ^ 10
        Dim P10 As Double
        P10 = (4583 / 161280) * VVEFLATE ^ 5 - (108847 / 3991680) * VVEFLATE ^ 6 - (8005831 / 63866880) * VVEFLATE ^ 7 + (22894433 / 124540416) * VVEFLATE ^ 8 + 0.20204924280973116 * VVEFLATE ^ 9 - 0.5153270518502853 * VVEFLATE ^ 10
        Dim P12 As Double
        P12 = (20648693 / 638668800) * VVEFLATE ^ 6 - (16363163 / 518918400) * VVEFLATE ^ 7 - (2204645983 / 12915302400) * VVEFLATE ^ 8 + (4543317553 / 18162144000) * VVEFLATE ^ 9 + 0.3279611048084538 * VVEFLATE ^ 10
        Dim P14 As Double
        P14 = (219941297 / 5535129600) * VVEFLATE ^ 7 - (497323811 / 12454041600) * VVEFLATE ^ 8 - (79431132943 / 332107776000) * VVEFLATE ^ 9 + 0.34215442318796035 * VVEFLATE ^ 10

        ' coordenadas normalizadas
        Dim VXI As Double
        Dim VETA As Double

        ' ξ is the northing over k0·A, measured from the equator; in the south the 10,000,000 m
        ' false northing is removed first. WGS-84 example: N = 7,468,000 S gives ξ = 2,532,000 /
        ' 6,364,902.17 ≈ 0.39781.
        If ZNS = 1 Then
            VXI = XUTMNL / (K0 * AP)
        Else
            VXI = (10000000 - XUTMNL) / (K0 * AP)
        End If

        ' η removes the 500,000 m false easting: E = 762,300 gives η ≈ 262,300 / 6,364,902.17 ≈
        ' 0.04121, positive, so the point lies east of the central meridian.
        VETA = (XUTMEL - X0) / (K0 * AP)

        Dim VXIL As Double
        Dim VETAL As Double

        ' Subtracting the β series gives ξ′, η′ on the conformal sphere.
        VXIL = VXI - (P2 * Math.Sin(2 * VXI) * Math.Cosh(2 * VETA) + P4 * Math.Sin(4 * VXI) * Math.Cosh(4 * VETA) + P6 * Math.Sin(6 * VXI) * Math.Cosh(6 * VETA) + P8 * Math.Sin(8 * VXI) * Math.Cosh(8 * VETA) + P10 * Math.Sin(10 * VXI) * Math.Cosh(10 * VETA) + P12 * Math.Sin(12 * VXI) * Math.Cosh(12 * VETA) + P14 * Math.Sin(14 * VXI) * Math.Cosh(14 * VETA))
        VETAL = VETA - (P2 * Math.Cos(2 * VXI) * Math.Sinh(2 * VETA) + P4 * Math.Cos(4 * VXI) * Math.Sinh(4 * VETA) + P6 * Math.Cos(6 * VXI) * Math.Sinh(6 * VETA) + P8 * Math.Cos(8 * VXI) * Math.Sinh(8 * VETA) + P10 * Math.Cos(10 * VXI) * Math.Sinh(10 * VETA) + P12 * Math.Cos(12 * VXI) * Math.Sinh(12 * VETA) + P14 * Math.Cos(14 * VXI) * Math.Sinh(14 * VETA))

        Dim VTAU0 As Double
        Dim VLONREL As Double
        Dim VTAUI As Double

        ' τ0 is the tangent of the conformal latitude; VLONREL is the longitude offset from the
        ' central meridian in radians, and Atan keeps it within ±90°.
        VTAU0 = Math.Sin(VXIL) / Math.Sqrt(Math.Sinh(VETAL) ^ 2 + Math.Cos(VXIL) ^ 2)
        VLONREL = Math.Atan(Math.Sinh(VETAL) / Math.Cos(VXIL))
        ' Newton's method for τ = tan φ solves f(τ) = τ√(1+σ²) − σ√(1+τ²) − τ0 with σ =
        ' sinh(e·atanh(e·τ/√(1+τ²))); VD is f's derivative. Seven steps are unrolled from τ0, each
        ' VTAU feeding the next, and the latitude comes from VTAU7.
        VTAUI = VTAU0

        ' iteracoes da latitude
        Dim VSIG1 As Double
        Dim VF1 As Double
        Dim VD1 As Double
        Dim VTAU1 As Double

        VSIG1 = Math.Sinh(VVESQUA * ATanH(VVESQUA * VTAUI / Math.Sqrt(1 + VTAUI ^ 2)))
        VF1 = VTAUI * Math.Sqrt(1 + VSIG1 ^ 2) - VSIG1 * Math.Sqrt(1 + VTAUI ^ 2) - VTAU0
        VD1 = (Math.Sqrt((1 + VSIG1 ^ 2) * (1 + VTAUI ^ 2)) - VSIG1 * VTAUI) * (1 - VVESQUA ^ 2) * Math.Sqrt(1 + VTAUI ^ 2) / (1 + (1 - VVESQUA ^ 2) * VTAUI ^ 2)
        VTAU1 = VTAUI - VF1 / VD1

        Dim VSIG2 As Double
        Dim VF2 As Double
        Dim VD2 As Double
        Dim VTAU2 As Double

        ' Steps two to seven repeat the same update; VVEXC equals VVESQUA.
        VSIG2 = Math.Sinh(VVEXC * ATanH(VVEXC * VTAU1 / Math.Sqrt(1 + VTAU1 ^ 2)))
        VF2 = VTAU1 * Math.Sqrt(1 + VSIG2 ^ 2) - VSIG2 * Math.Sqrt(1 + VTAU1 ^ 2) - VTAU0
        VD2 = (Math.Sqrt((1 + VSIG2 ^ 2) * (1 + VTAU1 ^ 2)) - VSIG2 * VTAU1) * (1 - VVEXC ^ 2) * Math.Sqrt(1 + VTAU1 ^ 2) / (1 + (1 - VVEXC ^ 2) * VTAU1 ^ 2)
        VTAU2 = VTAU1 - VF2 / VD2

        Dim VSIG3 As Double
        Dim VF3 As Double
        Dim VD3 As Double
        Dim VTAU3 As Double

        VSIG3 = Math.Sinh(VVEXC * ATanH(VVEXC * VTAU2 / Math.Sqrt(1 + VTAU2 ^ 2)))
        VF3 = VTAU2 * Math.Sqrt(1 + VSIG3 ^ 2) - VSIG3 * Math.Sqrt(1 + VTAU2 ^ 2) - VTAU0
        VD3 = (Math.Sqrt((1 + VSIG3 ^ 2) * (1 + VTAU2 ^ 2)) - VSIG3 * VTAU2) * (1 - VVEXC ^ 2) * Math.Sqrt(1 + VTAU2 ^ 2) / (1 + (1 - VVEXC ^ 2) * VTAU2 ^ 2)
        VTAU3 = VTAU2 - VF3 / VD3

        Dim VSIG4 As Double
        Dim VF4 As Double
        Dim VD4 As Double
        Dim VTAU4 As Double

        VSIG4 = Math.Sinh(VVEXC * ATanH(VVEXC * VTAU3 / Math.Sqrt(1 + VTAU3 ^ 2)))
        VF4 = VTAU3 * Math.Sqrt(1 + VSIG4 ^ 2) - VSIG4 * Math.Sqrt(1 + VTAU3 ^ 2) - VTAU0
        VD4 = (Math.Sqrt((1 + VSIG4 ^ 2) * (1 + VTAU3 ^ 2)) - VSIG4 * VTAU3) * (1 - VVEXC ^ 2) * Math.Sqrt(1 + VTAU3 ^ 2) / (1 + (1 - VVEXC ^ 2) * VTAU3 ^ 2)
        VTAU4 = VTAU3 - VF4 / VD4

        Dim VSIG5 As Double
        Dim VF5 As Double
        Dim VD5 As Double
        Dim VTAU5 As Double

        VSIG5 = Math.Sinh(VVEXC * ATanH(VVEXC * VTAU4 / Math.Sqrt(1 + VTAU4 ^ 2)))
        VF5 = VTAU4 * Math.Sqrt(1 + VSIG5 ^ 2) - VSIG5 * Math.Sqrt(1 + VTAU4 ^ 2) - VTAU0
        VD5 = (Math.Sqrt((1 + VSIG5 ^ 2) * (1 + VTAU4 ^ 2)) - VSIG5 * VTAU4) * (1 - VVEXC ^ 2) * Math.Sqrt(1 + VTAU4 ^ 2) / (1 + (1 - VVEXC ^ 2) * VTAU4 ^ 2)
        VTAU5 = VTAU4 - VF5 / VD5

        Dim VSIG6 As Double
        Dim VF6 As Double
        Dim VD6 As Double
        Dim VTAU6 As Double

        VSIG6 = Math.Sinh(VVEXC * ATanH(VVEXC * VTAU5 / Math.Sqrt(1 + VTAU5 ^ 2)))
        VF6 = VTAU5 * Math.Sqrt(1 + VSIG6 ^ 2) - VSIG6 * Math.Sqrt(1 + VTAU5 ^ 2) - VTAU0
        VD6 = (Math.Sqrt((1 + VSIG6 ^ 2) * (1 + VTAU5 ^ 2)) - VSIG6 * VTAU5) * (1 - VVEXC ^ 2) * Math.Sqrt(1 + VTAU5 ^ 2) / (1 + (1 - VVEXC ^ 2) * VTAU5 ^ 2)
        VTAU6 = VTAU5 - VF6 / VD6

        Dim VSIG7 As Double
        Dim VF7 As Double
        Dim VD7 As Double
        Dim VTAU7 As Double

        VSIG7 = Math.Sinh(VVEXC * ATanH(VVEXC * VTAU6 / Math.Sqrt(1 + VTAU6 ^ 2)))
        VF7 = VTAU6 * Math.Sqrt(1 + VSIG7 ^ 2) - VSIG7 * Math.Sqrt(1 + VTAU6 ^ 2) - VTAU0
        VD7 = (Math.Sqrt((1 + VSIG7 ^ 2) * (1 + VTAU6 ^ 2)) - VSIG7 * VTAU6) * (1 - VVEXC ^ 2) * Math.Sqrt(1 + VTAU6 ^ 2) / (1 + (1 - VVEXC ^ 2) * VTAU6 ^ 2)
        VTAU7 = VTAU6 - VF7 / VD7

        ' passa para graus
        Dim VLONG0 As Double
        Dim VLATG1 As Double
        Dim VLATG2 As Double
        Dim VLATG3 As Double
        Dim VLATG4 As Double
        Dim VLATG5 As Double
        Dim VLATG6 As Double
        Dim VLATG7 As Double

        ' Converts with the PI field, which Load sets.
        VLONG0 = VLONREL * 180 / PI
        VLATG1 = Math.Atan(VTAU1) * 180 / PI
        VLATG2 = Math.Atan(VTAU2) * 180 / PI
        VLATG3 = Math.Atan(VTAU3) * 180 / PI
        VLATG4 = Math.Atan(VTAU4) * 180 / PI
        VLATG5 = Math.Atan(VTAU5) * 180 / PI
        VLATG6 = Math.Atan(VTAU6) * 180 / PI
        VLATG7 = Math.Atan(VTAU7) * 180 / PI

        Dim VLATABS As Double
        Dim VLATDEC As Double

        ' The series work on |φ|; the sign comes back from ZNS, so every result with ZNS other
        ' than 1 is negative.
        VLATABS = Math.Abs(VLATG7)

        If ZNS = 1 Then
            VLATDEC = VLATABS
        Else
            VLATDEC = VLATABS * -1
        End If

        Dim VLONDIF As Double
        Dim VLONDEC As Double
        Dim VLONABS As Double

        VLONDIF = VLONG0
        ' Absolute longitude is the signed central meridian plus the offset; with a central
        ' meridian of -45 and the η > 0 example, VLONDEC ends somewhat above -45.
        VLONDEC = ZMC + VLONDIF
        VLONABS = Math.Abs(VLONDIF)

        Dim IGLAT As Integer
        Dim IMLAT As Integer
        Dim VSLAT As Double
        Dim STLAT As String

        IGLAT = CInt(Fix(Math.Abs(VLATDEC))) * Math.Sign(VLATDEC)
        IMLAT = CInt(Fix(Math.Abs(60 * (VLATDEC - IGLAT))))
        VSLAT = 3600 * (Math.Abs(VLATDEC - IGLAT) - IMLAT / 60)
        STLAT = CStr(IGLAT) & "°" & CStr(IMLAT) & "'" & VSLAT.ToString("F5") & """"

        Dim IGLON As Integer
        Dim IMLON As Integer
        Dim VSLON As Double
        Dim STLON As String

        IGLON = CInt(Fix(VLONDEC)) * Math.Sign(VLATG7)
        IMLON = CInt(Fix(Math.Abs(60 * (VLONDEC - IGLON))))
        VSLON = 3600 * (Math.Abs(VLONDEC - IGLON) - IMLON / 60)
        STLON = CStr(IGLON) & "°" & CStr(IMLON) & "'" & VSLON.ToString("F5") & """"

        FLAGCALCULA = True

        Dim VANG As Double

        ' longitude
        VANG = VLONDEC
        ' Splits the signed decimal value into unsigned degrees, minutes and seconds; e.g. -42.5
        ' gives 42, 30 and 00.000. The sign survives only through the hemisphere letter.
        TXTLOG.Text = CStr(Math.Abs(Fix(VANG)))
        TXTLOM.Text = CStr(Math.Abs(Fix((VANG - Fix(VANG)) * 60)))
        TXTLOS.Text = Format(Math.Abs(((VANG - Fix(VANG)) * 60 - Fix((VANG - Fix(VANG)) * 60)) * 60), "00.000")
        ' The central meridian's side becomes the longitude hemisphere of the geographic fields.
        ComboBox5.Text = ComboBox3.Text
        VVLONDEC = VANG

        VVLONGMS1 = TXTLOG.Text & "°" & TXTLOM.Text & "'" & TXTLOS.Text & """ " & VVEW
        If VVEW = "W" Then VVLONGMS2 = "-" & TXTLOG.Text & "°" & TXTLOM.Text & "'" & TXTLOS.Text & """ "
        If VVEW = "E" Then VVLONGMS2 = TXTLOG.Text & "°" & TXTLOM.Text & "'" & TXTLOS.Text & """ "

        ' The report starts fresh here; the convergence routine appends to it afterwards.
        RTCONV.Text = "--------------------" & Chr(13) & Chr(10)
        RTCONV.Text = RTCONV.Text & "UTM X ......  = " & TXTUTMX.Text & Chr(13) & Chr(10)
        RTCONV.Text = RTCONV.Text & "LONGITUDE = " & VVLONGMS1 & Chr(13) & Chr(10)
        RTCONV.Text = RTCONV.Text & "................  = " & VVLONGMS2 & Chr(13) & Chr(10)
        RTCONV.Text = RTCONV.Text & "................  = " & VVLONDEC.ToString("F10") & Chr(13) & Chr(10)

        ' latitude
        VANG = VLATDEC
        TXTLAG.Text = CStr(Math.Abs(Fix(VANG)))
        TXTLAM.Text = CStr(Math.Abs(Fix((VANG - Fix(VANG)) * 60)))
        TXTLAS.Text = Format(Math.Abs(((VANG - Fix(VANG)) * 60 - Fix((VANG - Fix(VANG)) * 60)) * 60), "00.000")
        ' Latitude hemisphere is copied from ComboBox4 for the geographic side.
        ComboBox6.Text = ComboBox4.Text
        VVLATDEC = VANG

        VVLATGMS1 = TXTLAG.Text & "°" & TXTLAM.Text & "'" & TXTLAS.Text & """ " & VVNS
        If VVNS = "S" Then VVLATGMS2 = "-" & TXTLAG.Text & "°" & TXTLAM.Text & "'" & TXTLAS.Text & """ "
        If VVNS = "N" Then VVLATGMS2 = TXTLAG.Text & "°" & TXTLAM.Text & "'" & TXTLAS.Text & """ "

        RTCONV.Text = RTCONV.Text & "--------------------" & Chr(13) & Chr(10)
        RTCONV.Text = RTCONV.Text & "UTM Y .... = " & TXTUTMY.Text & Chr(13) & Chr(10)
        RTCONV.Text = RTCONV.Text & "LATITUDE = " & VVLATGMS1 & Chr(13) & Chr(10)
        RTCONV.Text = RTCONV.Text & ".............. = " & VVLATGMS2 & Chr(13) & Chr(10)
        RTCONV.Text = RTCONV.Text & ".............. = " & VVLATDEC.ToString("F10") & Chr(13) & Chr(10)
        RTCONV.Text = RTCONV.Text & "--------------------" & Chr(13) & Chr(10)

        FLAGCALCULA = False

    End Sub

    ''' <summary>
    ''' Forward transverse Mercator: from the DMS boxes and hemisphere combos to UTM
    ''' easting/northing in the zone that contains the point. ComboBox7 is not read. The result is
    ''' written to TXTUTMX/TXTUTMY and the report.
    ''' </summary>
    Private Sub CALCULA_GEOUTM()

        Dim VL1 As String
        Dim VL2 As String

        Dim XRX As Double
        Dim XRY As Double

        ' verificacao direcao
        Dim XI As Integer

        XI = 1
        ' Only "W" makes the longitude negative; a blank combo, as the UTM TextChanged handlers
        ' leave it, counts as E.
        If ComboBox5.Text = "W" Then XI = -1

        ' captura longitude
        Dim XLOG As Integer
        Dim XLOM As Integer
        Dim XLOS As Double

        ' CInt throws on blank or non-numeric text, so the degree and minute boxes must hold
        ' numbers; Val turns blank seconds into 0.
        XLOG = CInt(TXTLOG.Text)
        XLOG = XLOG * XI

        XLOM = CInt(TXTLOM.Text)
        XLOS = Val(TXTLOS.Text)

        ' captura latitude
        Dim XN As Integer
        Dim XLAG As Integer ' captura o valor de latitude graus
        Dim XLAM As Integer ' captura o valor de latitude minutos
        Dim XLAS As Double ' captura o vaor de latitude segundos

        XN = 1
        ' Only "S" makes the latitude negative; blank counts as N.
        If ComboBox6.Text = "S" Then XN = -1

        XLAG = CInt(TXTLAG.Text)
        XLAG = XLAG * XN

        XLAM = CInt(TXTLAM.Text)
        XLAS = Val(TXTLAS.Text)

        ' transforma em graus decimais
        Dim VVLAT1 As Double
        Dim VVLON1 As Double

        ' Decimal degrees take their sign from the degree value, or from the hemisphere when
        ' degrees are 0, since Sign(0) is 0. Example: 5°2'29.430" S gives -(5 + 2/60 + 29.43/3600)
        ' = -5.041508, and 38°18'57.660" W gives -38.316017.
        VVLAT1 = (Math.Abs(XLAG) + (XLAM / 60 + XLAS / 3600)) * If(XLAG = 0, XN, Math.Sign(XLAG))
        VVLON1 = (Math.Abs(XLOG) + (XLOM / 60 + XLOS / 3600)) * If(XLOG = 0, XI, Math.Sign(XLOG))

        Dim XLA As Double
        Dim XLO As Double
        Dim XLA1 As Double
        Dim XLO1 As Double
        Dim XLATS As Double
        Dim XLONS As Double
        Dim XLAT2 As Double
        Dim XLON2 As Double

        XLA = VVLAT1
        XLO = VVLON1
        ' The projection works on |φ| and |Δλ|; XLATS and XLONS keep the signs for the zone and
        ' side tests.
        XLA1 = Math.Abs(XLA)
        XLO1 = Math.Abs(XLO)
        XLATS = XLA1 * XN
        XLONS = XLO1 * XI
        XLAT2 = XLATS
        XLON2 = XLO1

        ' determina fuso e meridiano central conforme ponto origem
        Dim XF As Integer
        Dim XMC As Integer
        Dim XMC1 As Integer
        Dim XMC2 As Integer

        ' Zone from longitude: for the west, Fix((180 + λ)/6) + 1; for the east, Fix(λ/6 + 31). λ
        ' = -38.316 gives 141.684/6 = 23.6, zone 24 and XMC = 6·24 − 183 = -39; λ = 10 gives zone
        ' 32 and XMC = 9.
        If XLONS < 0 Then
            XF = Fix((180 + XLONS) / 6) + 1
        Else
            XF = Fix(Math.Abs(XLONS / 6) + 31)
        End If

        XMC = 6 * XF - 183
        XMC1 = XMC
        XMC2 = XMC1

        Dim VDLON As Double
        Dim VDLONRAD As Double
        Dim XLADO As Integer

        ' Δλ is taken as an absolute value; XLADO (+1 east, -1 west of the central meridian)
        ' restores the side on the easting. For the example, |-38.316 + 39| = 0.684° and XLADO =
        ' 1.
        VDLON = Math.Abs(XLONS - XMC2)
        VDLONRAD = VDLON * PI / 180

        If XLONS > XMC2 Then
            XLADO = 1
        Else
            XLADO = -1
        End If

        If IDATUM = 0 Then ' SAD69
            XRX = 6378160.000
            XRY = 6356774.719195306
        End If

        If IDATUM = 1 Then ' CORREGO ALEGRE
            XRX = 6378388.000
            XRY = 6356911.946127950
        End If

        If IDATUM = 2 Then ' WGS84
            XRX = 6378137.000
            XRY = 6356752.314245179
        End If

        If IDATUM = 3 Then ' SIRGAS2000
            XRX = 6378137.000
            XRY = 6356752.314140360
        End If

        Dim XLX As Double
        Dim XLY As Double
        Dim VVTP As Double
        Dim ZFLATNL As Double
        Dim VLS As Double
        Dim W As Double
        Dim M As Double
        Dim VVESQUA As Double
        Dim VVEXC As Double
        Dim VVEFLATE As Double
        Dim VVN As Double
        Dim AP As Double
        Dim K0 As Double
        Dim APK As Double

        XLX = XRX ' semi eixo maior
        XLY = XRY ' semi eixo menor
        ' Flattening f = (a − b)/a and its inverse VLS; ZFLAT further down turns VLS back into f.
        VVTP = (XLX - XLY) / XLX
        ZFLATNL = VVTP
        VLS = 1 / ZFLATNL
        W = Math.Pow((XLX * XLY), 0.5)
        M = 0.9996 ' fator de escala
        VVESQUA = Math.Sqrt(1 - Math.Pow(XLY / XLX, 2))
        VVEXC = VVESQUA
        VVEFLATE = (XLX - XLY) / (XLX + XLY)
        VVN = VVEFLATE
        ' Same rectifying radius A as in CALCULA_UTMGEO.
        AP = XLX / (1 + VVN) * (1 + (1 / 4) * VVN ^ 2 + (1 / 64) * VVN ^ 4 + (1 / 256) * VVN ^ 6 + (25 / 16384) * VVN ^ 8 + (49 / 65536) * VVN ^ 10)
        K0 = M
        APK = AP

        ' coeficientes da serie direta
        Dim A2 As Double
        Dim A4 As Double
        Dim A6 As Double
        Dim A8 As Double
        Dim A10 As Double
        Dim A12 As Double
        Dim A14 As Double
        Dim A16 As Double
        Dim A18 As Double
        Dim A20 As Double

        ' Krüger α coefficients in n up to n^10; A2 to A14, copied into C2 to C14, are the ones
        ' the forward series adds.
        A2 = 0.5 * VVN - 0.6666666666666666 * VVN ^ 2 + 0.3125 * VVN ^ 3 + 0.22777777777777777 * VVN ^ 4 - 0.4409722222222222 * VVN ^ 5 + 0.20875661375661375 * VVN ^ 6 + 0.1864278480489418 * VVN ^ 7 - 0.37350220064877804 * VVN ^ 8 + 0.20734471795083775 * VVN ^ 9 + 0.13112610577222847 * VVN ^ 10
        A4 = 0.2708333333333333 * VVN ^ 2 - 0.6 * VVN ^ 3 + 0.38680555555555557 * VVN ^ 4 + 0.44603174603174606 * VVN ^ 5 - 1.0248393063822752 * VVN ^ 6 + 0.4780902777777778 * VVN ^ 7 + 0.8497063021292622 * VVN ^ 8 - 1.5144777515804302 * VVN ^ 9 + 0.529147493753463 * VVN ^ 10
        A6 = 0.25416666666666665 * VVN ^ 3 - 0.7357142857142858 * VVN ^ 4 + 0.5603050595238095 * VVN ^ 5 + 0.9237378747795415 * VVN ^ 6 - 2.311452098489859 * VVN ^ 7 + 0.9981064489137406 * VVN ^ 8 + 2.96160312152402 * VVN ^ 9 - 5.048584790534795 * VVN ^ 10
        A8 = 0.30729786706349205 * VVN ^ 4 - 1.0654761904761905 * VVN ^ 5 + 0.9096203979276896 * VVN ^ 6 + 1.9529621612954946 * VVN ^ 7 - 5.242170513235237 * VVN ^ 8 + 2.0813957581770084 * VVN ^ 9 + 9.193315354713942 * VVN ^ 10
        A10 = 0.4306671626984127 * VVN ^ 5 - 1.713007555715889 * VVN ^ 6 + 1.6050354894430414 * VVN ^ 7 + 4.184045119939217 * VVN ^ 8 - 12.007258691441868 * VVN ^ 9 + 4.451021280833884 * VVN ^ 10
        A12 = 0.6650675310896665 * VVN ^ 6 - 2.9586039924581593 * VVN ^ 7 + 3.01475845168321 * VVN ^ 8 + 9.05857555985681 * VVN ^ 9 - 27.768859106101516 * VVN ^ 10
        A14 = 1.100069482745264 * VVN ^ 7 - 5.3829705849063485 * VVN ^ 8 + 5.940011659541811 * VVN ^ 9 + 19.78528970152639 * VVN ^ 10
        A16 = 1.9151617577185567 * VVN ^ 8 - 10.187966742787667 * VVN ^ 9 + 12.146370440639403 * VVN ^ 10

        Dim C2 As Double
        Dim C4 As Double
        Dim C6 As Double
        Dim C8 As Double
        Dim C10 As Double
        Dim C12 As Double
        Dim C14 As Double

        C2 = A2
        C4 = A4
        C6 = A6
        C8 = A8
        C10 = A10
        C12 = A12
        C14 = A14

        A18 = 3.468948309568494 * VVN ^ 9 - 19.886230919705614 * VVN ^ 10
        A20 = 6.4848817834339805 * VVN ^ 10

        ' coeficientes da serie inversa
        Dim B2 As Double
        Dim B4 As Double
        Dim B6 As Double
        Dim B8 As Double
        Dim B10 As Double
        Dim B12 As Double
        Dim B14 As Double
        Dim B16 As Double
        Dim B18 As Double
        Dim B20 As Double

        B2 = 0.5 * VVN - 0.6666666666666666 * VVN ^ 2 + 0.3854166666666667 * VVN ^ 3 - 0.002777777777777778 * VVN ^ 4 - 0.158203125 * VVN ^ 5 + 0.15905919312169312 * VVN ^ 6 - 0.13967600343088624 * VVN ^ 7 + 0.11728137696050643 * VVN ^ 8 - 0.07564682993845204 * VVN ^ 9 + 0.031220110524583594 * VVN ^ 10
        B4 = 0.020833333333333332 * VVN ^ 2 + 0.06666666666666667 * VVN ^ 3 - 0.3034722222222222 * VVN ^ 4 + 0.4380952380952381 * VVN ^ 5 - 0.2890188388723545 * VVN ^ 6 + 0.04285796957671958 * VVN ^ 7 + 0.07104472954787625 * VVN ^ 8 - 0.0825257127682723 * VVN ^ 9 + 0.10655334542825998 * VVN ^ 10
        B6 = 0.035416666666666666 * VVN ^ 3 - 0.04404761904761905 * VVN ^ 4 - 0.046651785714285715 * VVN ^ 5 + 0.06138668430335097 * VVN ^ 6 + 0.15952069210207231 * VVN ^ 7 - 0.3639893916847042 * VVN ^ 8 + 0.26628241074442655 * VVN ^ 9 - 0.04074740799829801 * VVN ^ 10
        B8 = 0.02726314484126984 * VVN ^ 4 - 0.021825396825396824 * VVN ^ 5 - 0.11439745921516754 * VVN ^ 6 + 0.1869933461600128 * VVN ^ 7 + 0.042295589017865495 * VVN ^ 8 - 0.24099671496199274 * VVN ^ 9 - 0.017036401873367607 * VVN ^ 10
        B10 = 0.02841641865079365 * VVN ^ 5 - 0.027268468414301746 * VVN ^ 6 - 0.1253518412047058 * VVN ^ 7 + 0.1838313515830877 * VVN ^ 8 + 0.20204924280973116 * VVN ^ 9 - 0.5153270518502853 * VVN ^ 10
        B12 = 0.03233083094085698 * VVN ^ 6 - 0.031533210231126894 * VVN ^ 7 - 0.17070029912733595 * VVN ^ 8 + 0.2501531511367821 * VVN ^ 9 + 0.3279611048084538 * VVN ^ 10
        B14 = 0.03973552796306703 * VVN ^ 7 - 0.03993272440972094 * VVN ^ 8 - 0.23917275861375797 * VVN ^ 9 + 0.34215442318796035 * VVN ^ 10
        B16 = 0.05155756577373631 * VVN ^ 8 - 0.052912663590483675 * VVN ^ 9 - 0.3494328202453706 * VVN ^ 10
        B18 = 0.06974577174373775 * VVN ^ 9 - 0.07284532481968396 * VVN ^ 10
        B20 = 0.09750167787472062 * VVN ^ 10

        ' latitude e diferenca de longitude em radianos
        Dim VLATG As Double
        Dim VLATRAD As Double
        Dim VLONABS As Double
        Dim VDLON2 As Double
        Dim VDLRAD As Double

        ' Latitude in radians uses |φ|; the hemisphere enters later through the false northing.
        VLATG = XLA1
        VLATRAD = VLATG * PI / 180
        VLONABS = XLON2
        VDLON2 = VDLON
        VDLRAD = VDLON2 * PI / 180

        Dim VCONF As Double
        Dim VSIG As Double
        Dim VCHI As Double
        Dim VTAU As Double
        Dim VTAUL As Double
        Dim VXIL As Double
        Dim VETAL As Double
        Dim VXI As Double
        Dim VETA As Double

        VCONF = Math.Atan(Math.Sinh(ASinH(Math.Tan(VLATRAD)) - VVEXC * ATanH(VVEXC * Math.Sin(VLATRAD))))
        ' σ = sinh(e·atanh(e·sin φ)), since tan φ/√(1+tan²φ) = sin φ for |φ| < 90°; VCHI is then
        ' the conformal latitude.
        VSIG = Math.Sinh(VVEXC * ATanH(VVEXC * Math.Tan(VLATRAD) / Math.Sqrt(1 + Math.Tan(VLATRAD) ^ 2)))
        VCHI = Math.Atan(Math.Tan(VLATRAD) * Math.Sqrt(1 + VSIG * VSIG) - VSIG * Math.Sqrt(1 + Math.Tan(VLATRAD) ^ 2))
        VTAU = Math.Tan(VLATRAD)
        VTAUL = Math.Tan(VCHI)
        ' ξ′ and η′ are the spherical transverse Mercator coordinates for conformal latitude χ and
        ' offset Δλ; Δλ ≥ 0 here, so η′ ≥ 0.
        VXIL = Math.Atan(VTAUL / Math.Cos(VDLRAD))
        VETAL = ASinH(Math.Sin(VDLRAD) / Math.Sqrt(VTAUL * VTAUL + Math.Cos(VDLRAD) ^ 2))
        ' Adding the α series maps ξ′, η′ to ξ, η on the ellipsoid.
        VXI = VXIL + C2 * Math.Sin(2 * VXIL) * Math.Cosh(2 * VETAL) + C4 * Math.Sin(4 * VXIL) * Math.Cosh(4 * VETAL) + C6 * Math.Sin(6 * VXIL) * Math.Cosh(6 * VETAL) + C8 * Math.Sin(8 * VXIL) * Math.Cosh(8 * VETAL) + C10 * Math.Sin(10 * VXIL) * Math.Cosh(10 * VETAL) + C12 * Math.Sin(12 * VXIL) * Math.Cosh(12 * VETAL) + C14 * Math.Sin(14 * VXIL) * Math.Cosh(14 * VETAL)
        VETA = VETAL + C2 * Math.Cos(2 * VXIL) * Math.Sinh(2 * VETAL) + C4 * Math.Cos(4 * VXIL) * Math.Sinh(4 * VETAL) + C6 * Math.Cos(6 * VXIL) * Math.Sinh(6 * VETAL) + C8 * Math.Cos(8 * VXIL) * Math.Sinh(8 * VETAL) + C10 * Math.Cos(10 * VXIL) * Math.Sinh(10 * VETAL) + C12 * Math.Cos(12 * VXIL) * Math.Sinh(12 * VETAL) + C12 * Math.Cos(14 * VXIL) * Math.Sinh(14 * VETAL)

        Dim VE As Double
        Dim VN As Double
        Dim VUTMN As Double
        Dim VUTME As Double

        ' Scaling by k0·A gives metres from the equator and from the central meridian. For the
        ' example (φ = -5.0415°, Δλ = 0.684°), VE ≈ 75,690 m, so the easting comes out near
        ' 575,690 m.
        VE = K0 * APK * VETA
        VN = K0 * APK * VXI

        ' In the south the northing is 10,000,000 minus the distance from the equator, so southern
        ' northings fall below 10,000,000.
        If XN = 1 Then
            VUTMN = VN
        Else
            VUTMN = 10000000 - VN
        End If

        VUTME = 500000 + XLADO * VE

        ' Guard on: writing the UTM boxes would otherwise run their TextChanged handlers and blank
        ' the DMS input just used.
        FLAGCALCULA = True
        TXTUTMX.Text = Format(VUTME, "0.000")
        TXTUTMY.Text = Format(VUTMN, "0.000")
        ' Copied for GR_VAR_REGX, which saves them when an action button closes the form.
        XUTMX = TXTUTMX.Text
        XUTMY = TXTUTMY.Text


        ' carrega pontos do resultado pois o calculo nao foi disparado pois foram os textboxes modificados
        ' em texto
        VL1 = TXTLOG.Text & "°" & TXTLOM.Text & "'" & TXTLOS.Text & """" & " " & CStr(VVLON1)
        ' The report lists each DMS input with its decimal degrees next to the UTM result.
        RTCONV.Text = "--------------------" & Chr(13) & Chr(10)
        RTCONV.Text = RTCONV.Text & "LONGITUDE = " & VL1 & Chr(13) & Chr(10)
        RTCONV.Text = RTCONV.Text & "UTM X  = " & TXTUTMX.Text & Chr(13) & Chr(10)

        VL2 = TXTLAG.Text & "°" & TXTLAM.Text & "'" & TXTLAS.Text & """ " & CStr(VVLAT1)
        RTCONV.Text = RTCONV.Text & "--------------------" & Chr(13) & Chr(10)
        RTCONV.Text = RTCONV.Text & "LATITUDE = " & VL2 & Chr(13) & Chr(10)
        RTCONV.Text = RTCONV.Text & "UTM Y  = " & TXTUTMY.Text & Chr(13) & Chr(10)

        FLAGCALCULA = False

        Dim VVLATRADEC As Double
        Dim VVLONRADDEC As Double
        Dim VVTH As Double
        Dim VVLSM As Double
        Dim VVFIM As Double

        VVLATRADEC = RADIANOS(VVLAT1)
        VVLONRADDEC = RADIANOS(VVLON1)

        ' coletando valores
        VVTH = 1133.95
        VVLSM = XRX
        VVFIM = XRY

        Dim ZFLAT As Double
        Dim ZEXCE As Double

        ' ZFLAT recovers f from VLS, and ZEXCE is e² = 2f − f².
        ZFLAT = 1 / VLS
        ZEXCE = 2 * ZFLAT - ZFLAT * ZFLAT

        ' secao passagem geografico para cartesiano
        Dim VVRIM As Double
        Dim VXX As Double
        Dim VYY As Double
        Dim VZZ As Double

        VVRIM = VVLSM / (1 - ZEXCE * Math.Sin(VVLATRADEC) ^ 2)
        VXX = (VVRIM + VVTH) * Math.Cos(VVLATRADEC) * Math.Cos(VVLONRADDEC)
        VYY = (VVRIM + VVTH) * Math.Cos(VVLATRADEC) * Math.Sin(VVLONRADDEC)
        VZZ = (VVRIM * (1 - ZEXCE) + VVTH) * Math.Sin(VVLATRADEC)

    End Sub

    ''' <summary>
    ''' Computes meridian convergence and point scale factor for a signed decimal latitude/longitude
    ''' and appends them to RTCONV. The central meridian is recomputed from the longitude, not taken
    ''' from ComboBox7, and XXNS/XXEW reapply the signs.
    ''' </summary>
    Private Sub CALCULA_CONVERGENCIA_FATORDEESCALA(ByVal XXLATDEC As Double, ByVal XXLONDEC As Double, ByVal XXNS As String, ByVal XXEW As String)

        Dim STLATG As String
        Dim STLATM As String
        Dim STLATS As String
        Dim STLATSD As String
        Dim STLONG As String
        Dim STLONM As String
        Dim STLONS As String
        Dim STLONSD As String

        Dim VLATGMS As Double
        Dim VLONGMS As Double
        Dim VLATD As Double
        Dim VLOND As Double

        Dim VMC As Integer
        Dim VFUSO1 As Integer
        Dim VMC2 As Integer
        Dim VFUSO2 As Integer

        Dim VK As Double
        Dim VSINLAT As Double
        Dim VALAT As Double
        Dim VGLAT As Double
        Dim VMLATX As Double
        Dim VMLAT As Double
        Dim VSLAT As Double
        Dim VSINLON As Double
        Dim VALON As Double
        Dim VGLON As Double
        Dim VMLONX As Double
        Dim VMLON As Double
        Dim VSLON As Double
        Dim VCONV As Double

        Dim VSINAL As String

        Dim VANG As Double
        Dim VG As String
        Dim VM As String
        Dim VS As String
        Dim VAUX As Double

        ' latitude em graus minutos segundos
        VANG = XXLATDEC
        ' Unsigned DMS parts with seconds to five decimals; swapping the comma for a point lets
        ' Val read the text when the culture writes a decimal comma.
        VG = CStr(Math.Abs(Fix(VANG)))
        VM = CStr(Math.Abs(Fix((VANG - Fix(VANG)) * 60)))
        VS = Format(Math.Abs(((VANG - Fix(VANG)) * 60 - Fix((VANG - Fix(VANG)) * 60)) * 60), "00.00000").Replace(",", ".")
        STLATG = VG
        ' Minutes and whole seconds are padded to two digits and the fractional seconds to five,
        ' so they concatenate into a packed G.MMSSsssss number.
        STLATM = VM.PadLeft(2, "0"c)
        VAUX = Fix(Val(VS))
        STLATS = VAUX.ToString().PadLeft(2, "0"c)
        VAUX = Val(VS)
        STLATSD = VAUX.ToString().Replace(",", ".")
        VAUX = Fix((Val(STLATSD) - Fix(Val(STLATS))) * 100000)
        STLATSD = VAUX.ToString().PadLeft(5, "0"c)

        ' longitude em graus minutos segundos
        VANG = XXLONDEC
        VG = CStr(Math.Abs(Fix(VANG)))
        VM = CStr(Math.Abs(Fix((VANG - Fix(VANG)) * 60)))
        VS = Format(Math.Abs(((VANG - Fix(VANG)) * 60 - Fix((VANG - Fix(VANG)) * 60)) * 60), "00.00000").Replace(",", ".")
        STLONG = VG
        STLONM = VM.PadLeft(2, "0"c)
        VAUX = Fix(Val(VS))
        STLONS = VAUX.ToString().PadLeft(2, "0"c)
        VAUX = Val(VS)
        STLONSD = VAUX.ToString().Replace(",", ".")
        VAUX = Fix((Val(STLONSD) - Fix(Val(STLONS))) * 100000)
        STLONSD = VAUX.ToString().PadLeft(5, "0"c)

        ' Packed sexagesimal value: 42°26'24.12345" becomes 42.262412345.
        VLATGMS = Val(STLATG & "." & STLATM & STLATS & STLATSD)
        VLONGMS = Val(STLONG & "." & STLONM & STLONS & STLONSD)

        ' The packed values are unsigned here; only "W" and "S" make them negative.
        If XXEW = "W" Then VLONGMS = VLONGMS * -1
        If XXEW = "E" Then VLONGMS = VLONGMS
        If XXNS = "N" Then VLATGMS = VLATGMS
        If XXNS = "S" Then VLATGMS = VLATGMS * -1

        ' volta para graus decimais
        VSINLAT = Math.Sign(VLATGMS)
        ' Unpacks G.MMSS back to decimal degrees: 42.262412345 gives 42, then 26.2412345 gives
        ' minutes 26 and seconds 24.12345. Rounding to six places before Int keeps a value such as
        ' 25.9999999 from losing a minute.
        VALAT = VLATGMS * VSINLAT
        VGLAT = Int(VALAT)
        VMLATX = (VALAT - VGLAT) * 100
        VMLAT = Int(Math.Round(VMLATX, 6))
        VSLAT = (VMLATX - VMLAT) * 100

        VSINLON = Math.Sign(VLONGMS)
        VALON = VLONGMS * VSINLON
        VGLON = Int(VALON)
        VMLONX = (VALON - VGLON) * 100
        VMLON = Int(Math.Round(VMLONX, 6))
        VSLON = (VMLONX - VMLON) * 100

        ' The sign is reapplied after the unsigned parts are summed.
        VLATD = (VGLAT + VMLAT / 60 + VSLAT / 3600) * VSINLAT
        VLOND = (VGLON + VMLON / 60 + VSLON / 3600) * VSINLON

        ' meridiano central e fuso
        VMC = Int(VLOND / 6) * 6 + 3
        VFUSO1 = Fix(VMC / 6) + 31
        VMC2 = VMC
        VFUSO2 = Fix(VMC2 / 6) + 31

        ' fator de escala
        Dim VK0 As Double
        Dim VUM As Double
        Dim VCOSLAT As Double

        ' k = k0 / √(1 − (cos φ · sin Δλ)²). Example: φ = -30° and Δλ = 3° give cos φ·sin Δλ =
        ' 0.04532, so k ≈ 0.9996 / 0.99897 ≈ 1.00063.
        VK0 = 0.9996
        VUM = 1
        VCOSLAT = Math.Cos(RADIANOS(VLATD))
        VAUX = VLOND - VMC2
        VK = VK0 / Math.Sqrt(VUM - Math.Pow(VCOSLAT * Math.Sin(RADIANOS(VAUX)), 2))

        ' convergencia meridiana
        VCONV = (VLOND - VMC2) * Math.Sin(RADIANOS(VLATD))

        ' Convergence is γ = Δλ·sin φ in degrees; the example gives 3 × -0.5 = -1.5°, reported as
        ' -1°30'00.000". The sign is kept apart because the DMS split below uses absolute parts.
        If VCONV < 0 Then
            VSINAL = "-"
        Else
            VSINAL = "+"
        End If

        VANG = VCONV
        VG = CStr(Math.Abs(Fix(VANG)))
        VM = CStr(Math.Abs(Fix((VANG - Fix(VANG)) * 60)))
        VS = Format(Math.Abs(((VANG - Fix(VANG)) * 60 - Fix((VANG - Fix(VANG)) * 60)) * 60), "00.000")

        VVCM = VSINAL & VG & "°" & VM & "'" & VS & """ "
        RTCONV.Text = RTCONV.Text & "--------------------" & Chr(13) & Chr(10)
        RTCONV.Text = RTCONV.Text & "Convergência Meridiana = " & VVCM & Chr(13) & Chr(10)

        ' Scale factor shown to eight decimals.
        VVFE = Format(VK, "#0.00000000")
        RTCONV.Text = RTCONV.Text & "--------------------" & Chr(13) & Chr(10)
        RTCONV.Text = RTCONV.Text & "Fator de Escala K = " & VVFE & Chr(13) & Chr(10)
        RTCONV.Text = RTCONV.Text & "--------------------" & Chr(13) & Chr(10)

    End Sub

    ''' <summary>
    ''' Keeps IDATUM in step with the datum combo; typed text that is not in the list gives -1,
    ''' which sets no ellipsoid axes.
    ''' </summary>
    Private Sub ComboBox2_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ComboBox2.TextChanged

        IDATUM = ComboBox2.SelectedIndex

    End Sub

    ''' <summary>
    ''' IHE follows ComboBox4; the calculations read the combo's text directly.
    ''' </summary>
    Private Sub ComboBox4_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ComboBox4.TextChanged

        IHE = ComboBox4.SelectedIndex

    End Sub

    ''' <summary>
    ''' ILX follows ComboBox5, and ILY follows ComboBox6 in the next handler.
    ''' </summary>
    Private Sub ComboBox5_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ComboBox5.TextChanged

        ILX = ComboBox5.SelectedIndex

    End Sub

    Private Sub ComboBox6_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ComboBox6.TextChanged

        ILY = ComboBox6.SelectedIndex

    End Sub

    ''' <summary>
    ''' Mode 0 is saved with the current UTM text before closing.
    ''' </summary>
    Private Sub CMDSAIR_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMDSAIR.Click

        XTIPO = 0
        GR_VAR_REGX()
        Me.Close()

    End Sub

    ''' <summary>
    ''' CreateSubKey opens the key, or creates it on a new machine.
    ''' "123" and "456" are the fallback texts when the UTM values are absent.
    ''' </summary>
    Private Sub LE_VAR_REGX()

        K_MICREG = Registry.CurrentUser.CreateSubKey(MICREG)

        ' GetValue without a default returns Nothing when VXTIPO is absent.
        XTIPO = K_MICREG.GetValue("VXTIPO")
        XUTMX = K_MICREG.GetValue("VXUTMX", "123").ToString
        XUTMY = K_MICREG.GetValue("VXUTMY", "456").ToString

        ' The handle is closed here; GR_VAR_REGX reopens the same key with write access.
        K_MICREG.Close()

    End Sub

    Private Sub GR_VAR_REGX()

        ' Opens the key for writing. SetValue does not create the key; LE_VAR_REGX has made it.
        K_MICREG = Registry.CurrentUser.OpenSubKey(MICREG, RegistryKeyPermissionCheck.ReadWriteSubTree)

        ' XTIPO is stored as a DWORD and the UTM coordinates as text, the forms LE_VAR_REGX reads
        ' back.
        K_MICREG.SetValue("VXTIPO", XTIPO, RegistryValueKind.DWord)
        K_MICREG.SetValue("VXUTMX", XUTMX, RegistryValueKind.String)
        K_MICREG.SetValue("VXUTMY", XUTMY, RegistryValueKind.String)

        K_MICREG.Close()

    End Sub

    Private Sub TXTUTMX_BeforeUpdate(ByVal Cancel As Boolean)

        TXTUTMX.Text = Format(Val(TXTUTMX.Text), "0.000")

    End Sub

    Private Sub TXTUTMY_BeforeUpdate(ByVal Cancel As Boolean)

        TXTUTMY.Text = Format(Val(TXTUTMY.Text), "0.000")

    End Sub

    ''' <summary>
    ''' Editing the easting invalidates any geographic values, so the DMS boxes and their hemisphere
    ''' combos are blanked; this is skipped while FLAGCALCULA is True. Until new values are typed,
    ''' the blank degree boxes make CInt in CALCULA_GEOUTM throw.
    ''' </summary>
    Private Sub TXTUTMX_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TXTUTMX.TextChanged

        If FLAGCALCULA = False Then
            TXTLOG.Text = ""
            TXTLOM.Text = ""
            TXTLOS.Text = ""

            TXTLAG.Text = ""
            TXTLAM.Text = ""
            TXTLAS.Text = ""

            ComboBox5.Text = ""
            ComboBox6.Text = ""

        End If

    End Sub

    ''' <summary>
    ''' Same clearing for an edit of the northing.
    ''' </summary>
    Private Sub TXTUTMY_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TXTUTMY.TextChanged

        If FLAGCALCULA = False Then

            TXTLOG.Text = ""
            TXTLOM.Text = ""
            TXTLOS.Text = ""

            TXTLAG.Text = ""
            TXTLAM.Text = ""
            TXTLAS.Text = ""

            ComboBox5.Text = ""
            ComboBox6.Text = ""

        End If

    End Sub


    ''' <summary>
    ''' Mode 3 saves the state and closes; BTMARCAPT is enabled by a geographic-to-UTM calculation.
    ''' </summary>
    Private Sub BTMARCAPT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTMARCAPT.Click


        XTIPO = 3
        GR_VAR_REGX()
        Me.Close()

    End Sub

    ''' <summary>
    ''' Modes 1 and 2 make the next Load start in UTM mode with the saved coordinates.
    ''' </summary>
    Private Sub BTSELEPT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTSELEPT.Click

        XTIPO = 1
        GR_VAR_REGX()
        Me.Close()

    End Sub

    Private Sub BTINDIPT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTINDIPT.Click

        XTIPO = 2
        GR_VAR_REGX()
        Me.Close()

    End Sub


    ''' <summary>
    ''' Mode 4 saves the state and closes.
    ''' </summary>
    Private Sub CMDVIDEO1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMDVIDEO1.Click

        XTIPO = 4
        GR_VAR_REGX()
        Me.Close()


    End Sub

    ''' <summary>
    ''' 4·atan(1) = π, so GRAUS(π) = 180 and RADIANOS(180) = π; the ByRef argument is not changed.
    ''' </summary>
    Private Function GRAUS(ByRef ANGR As Double) As Double

        Return ANGR * (180 / (4 * Math.Atan(1)))

    End Function

    Private Function RADIANOS(ByRef ANGG As Double) As Double

        Return ANGG * (4 * Math.Atan(1) / 180)

    End Function

    ''' <summary>
    ''' Decimal degrees to packed G.MMSS: minutes become hundredths and seconds ten-thousandths,
    ''' e.g. -10.5 gives -10.30 and 10.2575 gives 10.1527. Rounding first and the carry checks move
    ''' a 60 produced by rounding into the next unit. Also sets the PI field.
    ''' </summary>
    Public Function DEGGMS(ByVal AngDeg As Double) As Double

        Dim G As Double
        Dim MN As Double
        Dim S As Double
        Dim D As Double
        Dim SN As Integer

        SN = Math.Sign(AngDeg)
        AngDeg = AngDeg * SN
        PI = 4 * Math.Atan(1)

        D = Math.Round(AngDeg, 9)
        G = Fix(D)
        D = Math.Round((D - G) * 60, 7)
        If D >= 60 Then D = D - 60 : G = G + 1
        MN = Fix(D)

        If MN >= 60 Then
            MN = MN - 60
            G = G + 1
        End If

        S = (D - MN) * 60

        If Math.Round(S, 5) >= 60 Then
            S = 60 - Math.Round(S, 5)
            MN = MN + 1
            If MN >= 60 Then
                MN = MN - 60
                G = G + 1
            End If
        End If

        Return (G + MN / 100 + S / 10000) * SN

    End Function

    ''' <summary>
    ''' Inverse of DEGGMS: 10.30 gives 10 + 30/60 = 10.5. Rounding (D − G)·100 to 14 places lets Fix
    ''' see 30 rather than a binary 29.99999999999999.
    ''' </summary>
    Public Function GMSDEG(ByVal AngGMS As Double) As Double

        PI = 4 * Math.Atan(1)

        Dim G As Double
        Dim MN As Double
        Dim S As Double
        Dim D As Double
        Dim SN As Integer

        SN = Math.Sign(AngGMS)
        AngGMS = AngGMS * SN

        D = AngGMS
        G = Fix(D)
        D = Math.Round((D - G) * 100, 14)
        MN = Fix(D)
        S = (D - MN) * 100

        Return (G + MN / 60 + S / 3600) * SN

    End Function

    ''' <summary>
    ''' atanh(x) = ½ ln((1 + x)/(1 − x)). x must satisfy |x| &lt; 1.
    ''' </summary>
    Public Function ATanH(ByVal value As Double) As Double

        Return Math.Log((1 + value) / (1 - value)) / 2

    End Function

    ''' <summary>
    ''' asinh(x) = ln(x + √(x² + 1)).
    ''' </summary>
    Public Function ASinH(ByVal value As Double) As Double

        Return Math.Log(value + Math.Sqrt(value * value + 1))

    End Function

    ''' <summary>
    ''' Shows the zone for the chosen central meridian: with signed λ0 = ±XMC, the zone is Int(λ0/6)
    ''' + 31, the inverse of λ0 = 6·zone − 183 in CALCULA_GEOUTM. 45 W gives Int(-7.5) = -8, so zone
    ''' 23; 39 W gives zone 24; 45 E gives 38. It is recomputed only on this event, with ComboBox3's
    ''' side as it stands then.
    ''' </summary>
    Private Sub ComboBox7_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ComboBox7.SelectedIndexChanged


        Dim XMC As Integer

        XMC = ComboBox7.Text

        If ComboBox3.Text = "W" Then XMC = XMC * -1

        TXTFUSO.Text = Int(XMC / 6) + 31

    End Sub

End Class
