' Converts UTM easting and northing into geographic latitude and longitude, either for one point
' typed on the form or for every line of a text file, and reports the meridian convergence and
' scale factor for each result. Load fills the combo boxes and default indexes, and the combo
' handlers copy each later choice into class-level index fields that the click handlers read. Both
' CMDCALCULA and CMDSELECIONA call CALCULA_UTMGEO first, which leaves signed decimal results in
' VVLATDEC and VVLONDEC and writes text to RTCONV. They then call
' CALCULA_CONVERGENCIA_FATORDEESCALA, which reads those values, so that order must be kept.
' Registry values carry the last input file path and the XTIPO, XUTMX and XUTMY state between
' sessions.
Option Compare Text

Imports System.IO
Imports Microsoft.Win32

Public Class FormCONVUTMGEOX
    ''' <summary>
    ''' Load sets PI, and DEGGMS and GMSDEG overwrite it with 4*Atan(1). CALCULA_UTMGEO uses it for
    ''' radian-to-degree conversion, so it must be set before any conversion runs.
    ''' </summary>
    Dim PI As Double
    Dim XFATORESCALA As String
    '
    Dim XLCONV(1) As String
    ''' <summary>
    ''' The index into this list is IDATUM, which CALCULA_UTMGEO maps to ellipsoid axes in this same
    ''' order, 0 to 3.
    ''' </summary>
    Dim XLDATUM(3) As String
    Dim XLNS(1) As String
    Dim XLEW(1) As String
    ''' <summary>
    ''' Central meridians in degrees, 9 to 93 in 6-degree steps. Index IMC selects both the value
    ''' here and the caption in XLFM, so both arrays must keep the same order and length.
    ''' </summary>
    Dim XLMC(14) As String
    ''' <summary>
    ''' Each caption ends with the meridian held in XLMC at the same index, e.g. index 6 is "23-45W"
    ''' and "45".
    ''' </summary>
    Dim XLFM(14) As String
    Dim XLFU(14) As String
    ''' <summary>
    ''' Input column order for file conversion, selected by IARQU: 0 reads PT X Y and 1 reads PT Y
    ''' X.
    ''' </summary>
    Dim XLARU(1) As String
    ''' <summary>
    ''' Output column order for file conversion, selected by IARQG.
    ''' </summary>
    Dim XLARG(1) As String
    '
    Dim IARQU, IARQG As Short
    ''' <summary>
    ''' ISEP 1 splits input lines on commas; any other value splits on a single space.
    ''' </summary>
    Dim XLSEP(1) As String
    Dim XLEXT(1) As String
    Dim ISEP, IEXT As Short
    '
    '   VARIAVEL USADAS NO PROGRAMA
    '
    Dim ICONV, IDATUM, IMC, IHE, ILX, ILY, IEW As Short
    Dim FLAGCALCULA As Boolean
    ''' <summary>
    ''' Signed decimal degrees from CALCULA_UTMGEO, negative for south and west. The convergence
    ''' routine and the file writer consume them.
    ''' </summary>
    Dim VVLATDEC, VVLONDEC As Double
    ''' <summary>
    ''' Strings ending in 1 append the hemisphere letter, and strings ending in 2 carry a leading
    ''' minus instead.
    ''' </summary>
    Dim VVNS, VVEW, VVCM, VVFE, VVMC, VVLATGMS1, VVLATGMS2, VVLONGMS1, VVLONGMS2 As String
    ''' <summary>
    ''' Input texts are echoed unchanged into RTCONV and the output file.
    ''' </summary>
    Dim VVPT, VVUTMX, VVUTMY As String
    '

    Dim FLAGUG1, FLAGUG2 As Boolean

    '
    '==================== CONVERSOR DE COORDENADAS =========================
    '

    Private Sub CONVUTMGEO_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        '
        FLAGCALCULA = False
        '
        XLCONV(0) = "Geografica -> UTM"
        XLCONV(1) = "UTM -> Geografica"
        '
        ICONV = 1
        ComboBox1.Items.AddRange(XLCONV)
        ' Setting the index raises ComboBox1_SelectedIndexChanged, which clears RTCONV and writes
        ' the sample coordinates into the text boxes.
        ComboBox1.SelectedIndex = ICONV
        '
        XLDATUM(0) = "SAD-69"
        XLDATUM(1) = "Córrego Alegre"
        XLDATUM(2) = "WGS-84"
        XLDATUM(3) = "SIRGAS2000"
        '
        IDATUM = 3
        ComboBox2.Items.AddRange(XLDATUM)
        ' IDATUM already holds 3, so it agrees with the handler that tracks this combo. By default
        ' the conversion uses the SIRGAS2000 axes.
        ComboBox2.SelectedIndex = IDATUM
        '
        XLMC(0) = "09"
        XLMC(1) = "15"
        XLMC(2) = "21"
        XLMC(3) = "27"
        XLMC(4) = "33"
        XLMC(5) = "39"
        XLMC(6) = "45"
        XLMC(7) = "51"
        XLMC(8) = "57"
        XLMC(9) = "63"
        XLMC(10) = "69"
        XLMC(11) = "75"
        XLMC(12) = "81"
        XLMC(13) = "87"
        XLMC(14) = "93"
        '
        XLFM(0) = "29-09W"
        XLFM(1) = "28-15W"
        XLFM(2) = "27-21W"
        XLFM(3) = "26-27W"
        XLFM(4) = "25-33W"
        XLFM(5) = "24-39W"
        XLFM(6) = "23-45W"
        XLFM(7) = "22-51W"
        XLFM(8) = "21-57W"
        XLFM(9) = "20-63W"
        XLFM(10) = "19-69W"
        XLFM(11) = "18-75W"
        XLFM(12) = "17-81W"
        XLFM(13) = "16-87W"
        XLFM(14) = "15-93W"
        ComboBox3.Items.AddRange(XLFM)
        ' The combo is set through Text, so IMC is set to the same index by hand. The file path
        ' reads IMC, not the combo, and starts on 45°W.
        ComboBox3.Text = XLFM(6)
        IMC = 6
        '
        IEW = 1
        '
        XLNS(0) = "N"
        XLNS(1) = "S"
        ' Index 1 is "S". The conversions read ComboBox4.Text, and "S" makes northing count back
        ' from 10,000,000 m.
        IHE = 1
        ComboBox4.Items.AddRange(XLNS)
        ComboBox4.SelectedIndex = IHE
        '
        XLARU(0) = "1A> 1-PT       2-X(Este)  3-Y(Norte)"
        XLARU(1) = "1B> 1-PT       2-Y(Norte) 3-X(Este) "
        ComboBox5.Items.AddRange(XLARU)
        ' Each Text default is paired with an index field set to the matching position, because
        ' the conversions read the index fields.
        ComboBox5.Text = XLARU(0)
        IARQU = 0
        '
        XLSEP(0) = "  (espaço)"
        XLSEP(1) = ", (virgula)"
        ComboBox6.Items.AddRange(XLSEP)
        ComboBox6.Text = XLSEP(0)
        ISEP = 0
        '
        XLEXT(0) = "TXT"
        XLEXT(1) = "CSV"
        ComboBox7.Items.AddRange(XLEXT)
        ComboBox7.Text = XLEXT(0)
        IEXT = 0
        '
        XLARG(0) = "1A> 1-PT  2-X(Este)  3-Y(Norte)  4-LON GGMMSS 5-LON DEC 6-LAT GGMMSS 7-LAT DEC"
        XLARG(1) = "1A> 1-PT  2-Y(Norte) 3-X(Este)   4-LAT GGMMSS 5-LAT DEC 6-LON GGMMSS 7-LON DEC"
        ComboBox8.Items.AddRange(XLARG)
        ComboBox8.Text = XLARG(0)
        IARQG = 0
        '
        PI = 3.14159265358979
        ILX = 1
        ILY = 1
        '
        LE_VAR_REGX()

        If XTIPO = 1 Or XTIPO = 2 Then
            '
            ICONV = 1
            ComboBox1.SelectedIndex = ICONV

            TXTUTMX.Text = XUTMX
            TXTUTMY.Text = XUTMY
            '
        End If
        '
    End Sub
    '
    '
    '
    Private Sub CMDSELECIONA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMDSELECIONA.Click
        '
        '
        '   ROTINA PARA OBTER COORDENADAS EM ARQUIVOS EM FORMATOS 
        '   DIVERSOS E CONVERTER 
        '        --> 1A> 1-PT  2-X(Este)  3-Y(Norte)
        '        --> 1B> 1-PT  2-Y(Norte) 3-X(Este)  
        '
        Dim XARQ, XARQSAI As String
        Dim XSEP, XEXT As String
        Dim XLINE As String
        Dim XLX As String()

        ' FLAGUG2 makes CALCULA_UTMGEO print the point name for each line, and clearing FLAGUG1
        ' drops the blank line used in single-point output.
        FLAGUG2 = True
        FLAGUG1 = False

        XARQ = ""
        XSEP = " "
        ' The separator is fixed when the button is clicked, so changing ComboBox6 mid-run has no
        ' effect on this file.
        If ISEP = 1 Then XSEP = ","
        XEXT = "TXT"

        ' Reads the last input path from VXARQR. A missing key is created with an empty value, and
        ' a path whose file no longer exists is cleared so the dialog opens with no preselected
        ' name.
        K_CONREG = Registry.CurrentUser.OpenSubKey(CONREG)
        '
        If K_CONREG Is Nothing Then
            K_CONREG = Registry.CurrentUser.CreateSubKey(CONREG)
            K_CONREG.SetValue("VXARQR", XARQ, RegistryValueKind.String)
        Else
            XARQ = K_CONREG.GetValue("VXARQR", "").ToString()
            If Not System.IO.File.Exists(XARQ) Then XARQ = ""
        End If
        '
        K_CONREG.Close()
        '
        OpenFileDialog1.CheckFileExists = True
        OpenFileDialog1.ReadOnlyChecked = True
        OpenFileDialog1.Title = "Selecione Arquivo UTM a Converter"
        OpenFileDialog1.FileName = XARQ
        OpenFileDialog1.DefaultExt = XEXT
        OpenFileDialog1.Filter = "Arquivos |*.TXT"
        ' Cancel leaves before any stream is opened or the registry is written.
        If OpenFileDialog1.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
        XARQ = OpenFileDialog1.FileName
        '
        RTCONV.Text = Chr(13) + Chr(10)


        ' The last four characters, the dot and a three-letter extension, are replaced. For
        ' example "C:\pts\area.txt" becomes "C:\pts\area-CONV.TXT", and a StreamWriter on an
        ' existing file overwrites it.
        XARQSAI = Mid(XARQ, 1, Len(XARQ) - 4) + "-CONV.TXT"
        '
        Dim srwr As New System.IO.StreamWriter(XARQSAI)
        Dim srdr As New System.IO.StreamReader(XARQ)
        ' Finally closes both streams even when a line throws, e.g. on an unparsable field.
        Try
        '

NLX:    XLINE = srdr.ReadLine()
        '
        If XLINE Is Nothing Then GoTo NLY
        '
        '
NLW:    If InStr(1, XLINE, "  ") > 0 Then
            ' Runs of spaces collapse to one by repeated replacement, e.g. "P1    762300  7468000"
            ' becomes "P1 762300 7468000". A line that starts with a space still yields an empty
            ' first field.
            XLINE = Replace(XLINE, "  ", " ")
            GoTo NLW
        End If
        '
        XLX = XLINE.Split(XSEP)
        ' Lines with fewer than three fields are skipped.
        VVPT = XLX(0)
        If XLX.Length < 3 Then GoTo NLX
        '
        If IARQU = 0 Then
            ' IARQU 0 maps columns to PT, X, Y, and IARQU 1 swaps X and Y. Any other value keeps
            ' the values from the previous line.
            VVUTMX = XLX(1)
            VVUTMY = XLX(2)
        End If
        '
        If IARQU = 1 Then
            VVUTMX = XLX(2)
            VVUTMY = XLX(1)
        End If
        '
        If ICONV = 1 And Mid(VVPT, 1, 1) <> "*" Then
            ' Hemisphere comes from the combo text, the quadrant is always W, and the central
            ' meridian comes from IMC as updated by ComboBox3.
            VVNS = ComboBox4.Text
            VVEW = "W"
            VVMC = XLMC(IMC)
            ' Val reads up to the first character it cannot parse and uses a period as the decimal
            ' point, so "7468000.50" gives 7468000.5 but "762300,5" gives 762300.
            CALCULA_UTMGEO(IDATUM, Val(VVUTMY), Val(VVUTMX), Val(VVMC), VVNS, VVEW)
            ' Must follow CALCULA_UTMGEO because it reads the VVLATDEC and VVLONDEC just set
            ' there.
            CALCULA_CONVERGENCIA_FATORDEESCALA(VVLATDEC, VVLONDEC, VVNS, VVEW)
            '
            If IARQG = 0 Then srwr.WriteLine(VVPT + " " + VVUTMX + " " + VVUTMY + " " + VVLONGMS1 + " " + VVLONDEC.ToString("F8") + " " + VVLATGMS1 + " " + VVLATDEC.ToString("F8"))
            If IARQG = 1 Then srwr.WriteLine(VVPT + " " + VVUTMY + " " + VVUTMX + " " + VVLATGMS1 + " " + VVLATDEC.ToString("F8") + " " + VVLONGMS1 + " " + VVLONDEC.ToString("F8"))
            '
        End If
        '
        GoTo NLX
        '
NLY:    MsgBox("Arquivo com Coordenadas UTM convertida para GEO com sucesso!")
        '
        Finally
        srdr.Close()
        srwr.Close()
        End Try
        '
        '
        MsgBox("Arquivo " + XARQSAI + "criado com sucesso!")
        '
        K_CONREG = Registry.CurrentUser.OpenSubKey(CONREG, RegistryKeyPermissionCheck.ReadWriteSubTree)
        K_CONREG.SetValue("VXARQR", XARQ, RegistryValueKind.String)
        K_CONREG.Close()
        '
    End Sub
    '
    '
    '
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        '
        RTCONV.Text = ""
        '
        ICONV = ComboBox1.SelectedIndex

        ' Sample UTM coordinates are placed in the boxes so the calculate button has input
        ' immediately.
        If ICONV = 1 Then

            TXTUTMX.Text = "762300.000"
            TXTUTMY.Text = "7468000.000"

            TXTUTMX.Focus()

        End If

        ' Geographic-to-UTM work is done by FormCONVGEOUTM, shown modally through the host
        ' application. ICONV stays 0 afterwards, so CMDCALCULA does nothing until index 1 is
        ' chosen again.
        If ICONV = 0 Then
            Dim frmGS As New FormCONVGEOUTM()
            Gssoft.Gscad.ApplicationServices.Application.ShowModalDialog(frmGS)
        End If

    End Sub
    '
    '
    Private Sub CMDCALCULA_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMDCALCULA.Click
        '
        '
        If ICONV = 1 Then
            '
            FLAGUG1 = True
            ' Single-point mode omits the point name and inserts a blank line between the
            ' longitude and latitude blocks.
            FLAGUG2 = False
            '
            VVNS = ComboBox4.Text
            VVEW = "W"
            ' IMC is refreshed from the combo here, while the file path relies on the value kept
            ' by ComboBox3_SelectedIndexChanged.
            IMC = ComboBox3.SelectedIndex
            VVMC = XLMC(IMC)
            VVUTMX = TXTUTMX.Text
            VVUTMY = TXTUTMY.Text
            '
            '----> rotina de CALCULO GEO
            '
            CALCULA_UTMGEO(IDATUM, Val(VVUTMY), Val(VVUTMX), Val(VVMC), VVNS, VVEW)
            CALCULA_CONVERGENCIA_FATORDEESCALA(VVLATDEC, VVLONDEC, VVNS, VVEW)
            '
            '
            MsgBox("Coordenada UTM convertida para GEO com sucesso!")
            '
        End If

    End Sub
    '
    '
    '
    Private Sub CALCULA_UTMGEO(ByVal XIDATUM As Integer, ByVal XUTMN As Double, ByVal XUTME As Double, ByVal XMC As Integer, ByVal XNS As String, ByVal XEW As String)
        '
        Dim UTMN, UTME As Double
        ' Inverts the transverse Mercator projection with a series in the third flattening N up to
        ' N^10. It then recovers latitude from the conformal latitude by Newton steps on its
        ' tangent, formats both angles, and appends them to RTCONV.
        Dim MERIDIANO, IFH As Integer
        Dim E, ERAIZ, ECC, ECC2, XLO, K0, XK0, T, FE, N, B0 As Double
        Dim B1, B2, B3, B4, B5, B6, B7 As Double
        Dim XI, ETA, XIL, ETAL, TAUL, DLON, TAU0 As Double
        Dim SIG1, FT1, DFT1, TAU1 As Double
        Dim SIG2, FT2, DFT2, TAU2 As Double
        Dim SIG3, FT3, DFT3, TAU3 As Double
        Dim SIG4, FT4, DFT4, TAU4 As Double
        Dim SIG5, FT5, DFT5, TAU5 As Double
        Dim SIG6, FT6, DFT6, TAU6 As Double
        Dim SIG7, FT7, DFT7, TAU7 As Double
        Dim DLONDEC, LAT1, LAT2, LAT3, LAT4, LAT5, LAT6, LAT7 As Double
        Dim LATABS, LATDEC, DLONG, LONDEC, DLONABS As Double
        Dim LATG, LATM, LONGG, LONGM As Integer
        Dim LATS, LONGS As Double
        Dim SLONDMS, SLATDMS As String
        Dim XANG As Double
        Dim LON_G, LON_M, LON_S, LAT_G, LAT_M, LAT_S As String
        '
        ' 5) UTM TO LATITUDE(PHI)/LONGITUDE(LAMBDA)
        '
        '    This sub-routine is used for the conversion
        '    of UTM coordinates to latitude/longitude
        '    coordinates.
        '
        '    X = UTM EASTING (X) FROM CENTRAL MERIDIAN
        '    Y = UTM NORTHING (Y)
        '    MC = MERIDIAN CENTRAL
        '    EW = INDICADOR DE QUADRANTE: (E = LESTE, W = OESTE)
        '
        '
        UTME = XUTME
        UTMN = XUTMN

        '
        '    MERIDIANO CENTRAL
        '
        MERIDIANO = XMC
        ' A west quadrant makes the meridian negative, so 45 becomes -45. Under Option Compare
        ' Text, "w" matches as well.
        If XEW = "W" Then MERIDIANO = MERIDIANO * -1
        If XEW = "E" Then MERIDIANO = MERIDIANO
        '
        '
        If XNS = "N" Then IFH = 1
        If XNS = "S" Then IFH = -1
        '
        If XIDATUM = 0 Then
            '
            E = 6378160.0
            ERAIZ = 6356774.71919531
            '
        End If
        '
        '
        If XIDATUM = 1 Then
            '
            E = 6378388.0
            ERAIZ = 6356911.94612795
            '
        End If
        '
        If XIDATUM = 2 Then
            '
            E = 6378137.0
            ERAIZ = 6356752.31424518

        End If


        If XIDATUM = 3 Then
            '
            E = 6378137.0
            ERAIZ = 6356752.31414036

        End If

        '
        '   ECC = excentricidade, K0 = fator de escala, FE = falso Este
        '
        ECC = Math.Sqrt(1 - (ERAIZ / E) ^ 2)
        ' First eccentricity from the axes, about 0.0818 for WGS-84. ECC2 is the same value and
        ' feeds Newton steps 2 to 7.
        ECC2 = ECC
        XLO = 0.0
        ' 0.9996 is the UTM central-meridian scale and 500,000 m the false easting.
        K0 = 0.9996
        XK0 = K0
        T = (1 - Math.Sqrt(1 - ECC * ECC)) / (1 + Math.Sqrt(1 - ECC * ECC))
        FE = 500000.0
        '
        N = (E - ERAIZ) / (E + ERAIZ)
        '
        B0 = E / (1 + N) * (1 + 0.25 * N ^ 2 + 0.015625 * N ^ 4 + 0.00390625 * N ^ 6 + 0.00152587890625 * N ^ 8 + 0.0007476806640625 * N ^ 10)

        ' B1 to B7 weight the harmonics 2 to 14 of the inverse series. B0, computed above, is the
        ' rectifying radius that scales metres into the ξ, η plane, about 6,367,449 m for WGS-84.
        B1 = 0.5 * N - 0.6666666666666666 * N ^ 2 + 0.3854166666666667 * N ^ 3 - 0.002777777777777778 * N ^ 4 - 0.158203125 * N ^ 5 + 0.15905919312169312 * N ^ 6 - 0.13967600343088624 * N ^ 7 + 0.11728137696050643 * N ^ 8 - 0.07564682993845204 * N ^ 9 + 0.031220110524583594 * N ^ 10
        B2 = 0.020833333333333332 * N ^ 2 + 0.06666666666666667 * N ^ 3 - 0.3034722222222222 * N ^ 4 + 0.4380952380952381 * N ^ 5 - 0.2890188388723545 * N ^ 6 + 0.04285796957671958 * N ^ 7 + 0.07104472954787625 * N ^ 8 - 0.0825257127682723 * N ^ 9 + 0.10655334542825998 * N ^ 10
        B3 = 0.035416666666666666 * N ^ 3 - 0.04404761904761905 * N ^ 4 - 0.046651785714285715 * N ^ 5 + 0.06138668430335097 * N ^ 6 + 0.15952069210207231 * N ^ 7 - 0.3639893916847042 * N ^ 8 + 0.26628241074442655 * N ^ 9 - 0.04074740799829801 * N ^ 10
        B4 = 0.02726314484126984 * N ^ 4 - 0.021825396825396824 * N ^ 5 - 0.11439745921516754 * N ^ 6 + 0.1869933461600128 * N ^ 7 + 0.042295589017865495 * N ^ 8 - 0.24099671496199274 * N ^ 9 - 0.017036401873367607 * N ^ 10
        B5 = 0.02841641865079365 * N ^ 5 - 0.027268468414301746 * N ^ 6 - 0.1253518412047058 * N ^ 7 + 0.1838313515830877 * N ^ 8 + 0.20204924280973116 * N ^ 9 - 0.5153270518502853 * N ^ 10
        B6 = 0.03233083094085698 * N ^ 6 - 0.031533210231126894 * N ^ 7 - 0.17070029912733595 * N ^ 8 + 0.2501531511367821 * N ^ 9 + 0.3279611048084538 * N ^ 10
        B7 = 0.03973552796306703 * N ^ 7 - 0.03993272440972094 * N ^ 8 - 0.23917275861375797 * N ^ 9 + 0.34215442318796035 * N ^ 10
        '
        If IFH = 1 Then
            ' South of the equator, northing is measured back from the 10,000,000 m false
            ' northing, so XI stays positive and the sign is applied later. For example, 7,468,000
            ' S gives 2,532,000 / (0.9996 × 6,367,449) ≈ 0.3978.
            XI = UTMN / (XK0 * B0)
        Else
            XI = (10000000.0 - UTMN) / (XK0 * B0)
        End If
        ' For example, easting 762,300 gives 262,300 / 6,364,902 ≈ 0.0412 radians east of the
        ' central meridian.
        ETA = (UTME - FE) / (XK0 * B0)
        '
        XIL = XI - (B1 * Math.Sin(2 * XI) * Math.Cosh(2 * ETA) + B2 * Math.Sin(4 * XI) * Math.Cosh(4 * ETA) + B3 * Math.Sin(6 * XI) * Math.Cosh(6 * ETA) + B4 * Math.Sin(8 * XI) * Math.Cosh(8 * ETA) + B5 * Math.Sin(10 * XI) * Math.Cosh(10 * ETA) + B6 * Math.Sin(12 * XI) * Math.Cosh(12 * ETA) + B7 * Math.Sin(14 * XI) * Math.Cosh(14 * ETA))
        ETAL = ETA - (B1 * Math.Cos(2 * XI) * Math.Sinh(2 * ETA) + B2 * Math.Cos(4 * XI) * Math.Sinh(4 * ETA) + B3 * Math.Cos(6 * XI) * Math.Sinh(6 * ETA) + B4 * Math.Cos(8 * XI) * Math.Sinh(8 * ETA) + B5 * Math.Cos(10 * XI) * Math.Sinh(10 * ETA) + B6 * Math.Cos(12 * XI) * Math.Sinh(12 * ETA) + B7 * Math.Cos(14 * XI) * Math.Sinh(14 * ETA))
        ' TAUL is the tangent of the conformal latitude. DLON is the longitude offset in radians,
        ' kept within ±90° by Atan.
        TAUL = Math.Sin(XIL) / Math.Sqrt(Math.Sinh(ETAL) ^ 2 + Math.Cos(XIL) ^ 2)
        DLON = Math.Atan(Math.Sinh(ETAL) / Math.Cos(XIL))
        '
        ' LATITUDE - ITERACOES DE NEWTON
        '
        TAU0 = TAUL
        ' Each Newton step evaluates f(τ) = τ√(1+σ²) − σ√(1+τ²) − τ′ and its derivative, starting
        ' from τ′. There are seven fixed steps with no convergence test.
        SIG1 = Math.Sinh(ECC * ATanH(ECC * TAU0 / Math.Sqrt(1 + TAU0 ^ 2)))
        FT1 = TAU0 * Math.Sqrt(1 + SIG1 ^ 2) - SIG1 * Math.Sqrt(1 + TAU0 ^ 2) - TAUL
        DFT1 = (Math.Sqrt((1 + SIG1 ^ 2) * (1 + TAU0 ^ 2)) - SIG1 * TAU0) * (1 - ECC ^ 2) * Math.Sqrt(1 + TAU0 ^ 2) / (1 + (1 - ECC ^ 2) * TAU0 ^ 2)
        TAU1 = TAU0 - FT1 / DFT1
        '
        SIG2 = Math.Sinh(ECC2 * ATanH(ECC2 * TAU1 / Math.Sqrt(1 + TAU1 ^ 2)))
        FT2 = TAU1 * Math.Sqrt(1 + SIG2 ^ 2) - SIG2 * Math.Sqrt(1 + TAU1 ^ 2) - TAUL
        DFT2 = (Math.Sqrt((1 + SIG2 ^ 2) * (1 + TAU1 ^ 2)) - SIG2 * TAU1) * (1 - ECC2 ^ 2) * Math.Sqrt(1 + TAU1 ^ 2) / (1 + (1 - ECC2 ^ 2) * TAU1 ^ 2)
        TAU2 = TAU1 - FT2 / DFT2
        '
        SIG3 = Math.Sinh(ECC2 * ATanH(ECC2 * TAU2 / Math.Sqrt(1 + TAU2 ^ 2)))
        FT3 = TAU2 * Math.Sqrt(1 + SIG3 ^ 2) - SIG3 * Math.Sqrt(1 + TAU2 ^ 2) - TAUL
        DFT3 = (Math.Sqrt((1 + SIG3 ^ 2) * (1 + TAU2 ^ 2)) - SIG3 * TAU2) * (1 - ECC2 ^ 2) * Math.Sqrt(1 + TAU2 ^ 2) / (1 + (1 - ECC2 ^ 2) * TAU2 ^ 2)
        TAU3 = TAU2 - FT3 / DFT3
        '
        SIG4 = Math.Sinh(ECC2 * ATanH(ECC2 * TAU3 / Math.Sqrt(1 + TAU3 ^ 2)))
        FT4 = TAU3 * Math.Sqrt(1 + SIG4 ^ 2) - SIG4 * Math.Sqrt(1 + TAU3 ^ 2) - TAUL
        DFT4 = (Math.Sqrt((1 + SIG4 ^ 2) * (1 + TAU3 ^ 2)) - SIG4 * TAU3) * (1 - ECC2 ^ 2) * Math.Sqrt(1 + TAU3 ^ 2) / (1 + (1 - ECC2 ^ 2) * TAU3 ^ 2)
        TAU4 = TAU3 - FT4 / DFT4
        '
        SIG5 = Math.Sinh(ECC2 * ATanH(ECC2 * TAU4 / Math.Sqrt(1 + TAU4 ^ 2)))
        FT5 = TAU4 * Math.Sqrt(1 + SIG5 ^ 2) - SIG5 * Math.Sqrt(1 + TAU4 ^ 2) - TAUL
        DFT5 = (Math.Sqrt((1 + SIG5 ^ 2) * (1 + TAU4 ^ 2)) - SIG5 * TAU4) * (1 - ECC2 ^ 2) * Math.Sqrt(1 + TAU4 ^ 2) / (1 + (1 - ECC2 ^ 2) * TAU4 ^ 2)
        TAU5 = TAU4 - FT5 / DFT5
        '
        SIG6 = Math.Sinh(ECC2 * ATanH(ECC2 * TAU5 / Math.Sqrt(1 + TAU5 ^ 2)))
        FT6 = TAU5 * Math.Sqrt(1 + SIG6 ^ 2) - SIG6 * Math.Sqrt(1 + TAU5 ^ 2) - TAUL
        DFT6 = (Math.Sqrt((1 + SIG6 ^ 2) * (1 + TAU5 ^ 2)) - SIG6 * TAU5) * (1 - ECC2 ^ 2) * Math.Sqrt(1 + TAU5 ^ 2) / (1 + (1 - ECC2 ^ 2) * TAU5 ^ 2)
        TAU6 = TAU5 - FT6 / DFT6
        '
        SIG7 = Math.Sinh(ECC2 * ATanH(ECC2 * TAU6 / Math.Sqrt(1 + TAU6 ^ 2)))
        FT7 = TAU6 * Math.Sqrt(1 + SIG7 ^ 2) - SIG7 * Math.Sqrt(1 + TAU6 ^ 2) - TAUL
        DFT7 = (Math.Sqrt((1 + SIG7 ^ 2) * (1 + TAU6 ^ 2)) - SIG7 * TAU6) * (1 - ECC2 ^ 2) * Math.Sqrt(1 + TAU6 ^ 2) / (1 + (1 - ECC2 ^ 2) * TAU6 ^ 2)
        TAU7 = TAU6 - FT7 / DFT7
        '
        ' CONVERTE PARA GRAUS DECIMAIS
        '
        DLONDEC = DLON * 180 / PI
        LAT1 = Math.Atan(TAU1) * 180 / PI
        LAT2 = Math.Atan(TAU2) * 180 / PI
        LAT3 = Math.Atan(TAU3) * 180 / PI
        LAT4 = Math.Atan(TAU4) * 180 / PI
        LAT5 = Math.Atan(TAU5) * 180 / PI
        LAT6 = Math.Atan(TAU6) * 180 / PI
        LAT7 = Math.Atan(TAU7) * 180 / PI
        '
        LATABS = Math.Abs(LAT7)
        If IFH = 1 Then
            LATDEC = LATABS
        Else
            LATDEC = LATABS * -1
        End If
        '
        DLONG = DLONDEC
        ' The offset is added to the signed meridian, e.g. MERIDIANO -45 and DLONG 2.5 give -42.5.
        LONDEC = MERIDIANO + DLONG
        DLONABS = Math.Abs(DLONG)
        '
        LATG = CInt(Fix(Math.Abs(LATDEC))) * Math.Sign(LATDEC)
        LATM = CInt(Fix(Math.Abs(60 * (LATDEC - LATG))))
        LATS = 3600 * (Math.Abs(LATDEC - LATG) - LATM / 60)
        SLATDMS = CType(LATG, String) & "°" & CType(LATM, String) & "'" & LATS.ToString("F5") & Chr(34)
        '
        LONGG = CInt(Fix(LONDEC)) * Math.Sign(LAT7)
        LONGM = CInt(Fix(Math.Abs(60 * (LONDEC - LONGG))))
        LONGS = 3600 * (Math.Abs(LONDEC - LONGG) - LONGM / 60)
        SLONDMS = CType(LONGG, String) & "°" & CType(LONGM, String) & "'" & LONGS.ToString("F5") & Chr(34)
        '
        FLAGCALCULA = True
        '
        XANG = LONDEC
        LON_G = CType(Math.Abs(Fix(XANG)), String)
        LON_M = CType(Math.Abs(Fix((XANG - Fix(XANG)) * 60)), String)
        LON_S = Format(Math.Abs(((XANG - Fix(XANG)) * 60 - Fix((XANG - Fix(XANG)) * 60)) * 60), "00.000")

        VVLONDEC = XANG
        ' VVLONGMS1 appends VVEW, which is always W from the callers, while VVLONGMS2 shows west
        ' as a leading minus.
        VVLONGMS1 = LON_G & "°" & LON_M & "'" & LON_S & Chr(34) & VVEW
        '
        If VVEW = "W" Then VVLONGMS2 = "-" & LON_G & "°" & LON_M & "'" & LON_S & Chr(34) & " "
        '
        If VVEW = "E" Then VVLONGMS2 = LON_G & "°" & LON_M & "'" & LON_S & Chr(34) & " "
        '
        '
        '
        If FLAGUG2 Then RTCONV.Text = RTCONV.Text + "PT............  = " + VVPT + Chr(13) + Chr(10)
        RTCONV.Text = RTCONV.Text + "UTM X ......  = " + VVUTMX + Chr(13) + Chr(10)
        RTCONV.Text = RTCONV.Text + "LONGITUDE = " + VVLONGMS1 + Chr(13) + Chr(10)
        RTCONV.Text = RTCONV.Text + "................  = " + VVLONDEC.ToString("F8") + Chr(13) + Chr(10)
        '
        XANG = LATDEC
        LAT_G = CType(Math.Abs(Fix(XANG)), String)
        LAT_M = CType(Math.Abs(Fix((XANG - Fix(XANG)) * 60)), String)
        LAT_S = Format(Math.Abs(((XANG - Fix(XANG)) * 60 - Fix((XANG - Fix(XANG)) * 60)) * 60), "00.000")

        VVLATDEC = XANG
        VVLATGMS1 = LAT_G & "°" & LAT_M & "'" & LAT_S & Chr(34) & VVNS
        '
        If VVNS = "S" Then VVLATGMS2 = "-" & LAT_G & "°" & LAT_M & "'" & LAT_S & Chr(34) & " "
        '
        If VVNS = "N" Then VVLATGMS2 = LAT_G & "°" & LAT_M & "'" & LAT_S & Chr(34) & " "
        '
        '
        If FLAGUG1 Then RTCONV.Text = RTCONV.Text + "" + Chr(13) + Chr(10)
        RTCONV.Text = RTCONV.Text + "UTM Y ...... = " + VVUTMY + Chr(13) + Chr(10)
        RTCONV.Text = RTCONV.Text + "LATITUDE.. = " + VVLATGMS1 + Chr(13) + Chr(10)
        RTCONV.Text = RTCONV.Text + "................ = " + VVLATDEC.ToString("F8") + Chr(13) + Chr(10)
        '
        FLAGCALCULA = False

    End Sub

    '
    '
    Private Sub CALCULA_CONVERGENCIA_FATORDEESCALA(ByVal XXLATDEC As Double, ByVal XXLONDEC As Double, ByVal XXNS As String, ByVal XXEW As String)
        '
        Dim XX_LAT_G, XX_LAT_M, XX_LAT_S, LAT_DMS As String
        ' Rebuilds latitude and longitude through a packed DD.MMSSsssss number. It then computes a
        ' spherical scale factor and convergence relative to the zone meridian derived from the
        ' longitude, and appends both to RTCONV.
        Dim XX_LON_G, XX_LON_M, XX_LON_S, LON_DMS As String
        Dim LATDMS, LONDMS, LATDEC, LONDEC As Double
        Dim CML, MC, CMD, IMC As Integer
        Dim FK, SINLAT, CXLAT, LATG, XLUT, LATM, LATS As Double
        Dim SINLONG, CXLONG, LONGR, LXLUT, LONM, LONS, RCML As Double
        Dim STRINE As String
        Dim INE As Double
        Dim GR_G, GR_M, GR_S As String
        Dim K0, XLO, Z As Double
        '

        INE = XXLATDEC
        ' Splits the absolute latitude into degree, minute and second strings. Any comma in the
        ' seconds is turned into a period so Val can read it.
        GR_G = CType(Math.Abs(Fix(INE)), String)
        GR_M = CType(Math.Abs(Fix((INE - Fix(INE)) * 60)), String)
        GR_S = Format(Math.Abs(((INE - Fix(INE)) * 60 - Fix((INE - Fix(INE)) * 60)) * 60), "00.00000").Replace(",", ".")
        '
        XX_LAT_G = GR_G
        XX_LAT_M = GR_M.PadLeft(2, "0"c)
        XX_LAT_S = Fix(Val(GR_S)).ToString.PadLeft(2, "0"c)
        LAT_DMS = Val(GR_S).ToString.Replace(",", ".")
        LAT_DMS = Fix((Val(LAT_DMS) - Fix(Val(XX_LAT_S))) * 100000).ToString.PadLeft(5, "0"c)
        '
        '
        INE = XXLONDEC
        GR_G = CType(Math.Abs(Fix(INE)), String)
        GR_M = CType(Math.Abs(Fix((INE - Fix(INE)) * 60)), String)
        GR_S = Format(Math.Abs(((INE - Fix(INE)) * 60 - Fix((INE - Fix(INE)) * 60)) * 60), "00.00000").Replace(",", ".")
        '
        XX_LON_G = GR_G
        XX_LON_M = GR_M.PadLeft(2, "0"c)
        XX_LON_S = Fix(Val(GR_S)).ToString.PadLeft(2, "0"c)
        LON_DMS = Val(GR_S).ToString.Replace(",", ".")
        LON_DMS = Fix((Val(LON_DMS) - Fix(Val(XX_LON_S))) * 100000).ToString.PadLeft(5, "0"c)

        ' The packed values are built from absolute angles, so the hemisphere letters supply the
        ' sign below.
        LATDMS = Val(XX_LAT_G & "." & XX_LAT_M & XX_LAT_S & LAT_DMS)
        LONDMS = Val(XX_LON_G & "." & XX_LON_M & XX_LON_S & LON_DMS)
        '
        '
        If XXEW = "W" Then LONDMS = LONDMS * -1
        If XXEW = "E" Then LONDMS = LONDMS
        '
        If XXNS = "N" Then LATDMS = LATDMS
        If XXNS = "S" Then LATDMS = LATDMS * -1
        '
        SINLAT = Math.Sign(LATDMS)
        CXLAT = LATDMS * SINLAT
        '
        LATG = Int(CXLAT)
        XLUT = (CXLAT - LATG) * 100
        LATM = Int(Math.Round(XLUT, 6))
        LATS = (XLUT - LATM) * 100
        '
        SINLONG = Math.Sign(LONDMS)
        CXLONG = LONDMS * SINLONG
        '
        LONGR = Int(CXLONG)
        LXLUT = (CXLONG - LONGR) * 100
        LONM = Int(Math.Round(LXLUT, 6))
        LONS = (LXLUT - LONM) * 100
        '
        LATDEC = (LATG + (LATM / 60) + (LATS / 3600)) * SINLAT
        LONDEC = (LONGR + (LONM / 60) + (LONS / 3600)) * SINLONG
        '
        ' FATOR DE ESCALA MERIDIANO CENTRAL
        '
        CML = Fix((Int(LONDEC / 6) * 6) + 3)
        MC = Fix((Fix(CML / 6) + 31))
        CMD = CML
        IMC = Fix((Fix(CMD / 6) + 31))
        '
        K0 = 0.9996
        XLO = 1

        ' FK below is k0 / √(1 − (cos φ · sin Δλ)²). At φ = -22.75° and Δλ = 2.5° this is 0.9996 /
        ' 0.999191 ≈ 1.000409.
        Z = Math.Cos(RADIANOS(LATDEC))

        FK = K0 / Math.Sqrt(XLO - (Z * Math.Sin(RADIANOS(LONDEC - CMD))) ^ 2)
        '
        ' CONVERGENCIA MERIDIANO CENTRAL
        '
        RCML = (LONDEC - CMD) * Math.Sin(RADIANOS(LATDEC))
        '
        If RCML < 0 Then
            ' RCML approximates the convergence as Δλ · sin φ in degrees, e.g. 2.5 × sin(-22.75°)
            ' ≈ -0.967. The sign goes into STRINE and the magnitude is formatted below.
            STRINE = "-"
        Else
            STRINE = "+"
        End If
        '
        INE = RCML
        ' For example, |−0.9668| splits into 0°, 58' and "00.480" seconds, because 0.9668 × 60 =
        ' 58.008.
        GR_G = CType(Math.Abs(Fix(INE)), String)
        GR_M = CType(Math.Abs(Fix((INE - Fix(INE)) * 60)), String)
        GR_S = Format(Math.Abs(((INE - Fix(INE)) * 60 - Fix((INE - Fix(INE)) * 60)) * 60), "00.000")
        VVCM = STRINE & GR_G & "°" & GR_M & "'" & GR_S & Chr(34) & " "
        RTCONV.Text = RTCONV.Text + "Convergência Meridiana = " + VVCM + Chr(13) + Chr(10)
        ' Eight decimals, e.g. "1.00040900". A blank line follows to separate point blocks in file
        ' output.
        VVFE = Format(FK, "#0.00000000")
        RTCONV.Text = RTCONV.Text + "Fator de Escala K = " + VVFE + Chr(13) + Chr(10)
        RTCONV.Text = RTCONV.Text + "" + Chr(13) + Chr(10)
        '

    End Sub

    '
    '
    Private Sub CMDSAIR_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMDSAIR.Click
        '   
        XTIPO = 0

        ' XTIPO 0 makes the next Load skip restoring the stored coordinates. XUTMX and XUTMY are
        ' written back as they were read.
        GR_VAR_REGX()

        Me.Close()
        '
    End Sub
    '
    '
    Private Sub LE_VAR_REGX()

        '
        K_MICREG = Registry.CurrentUser.CreateSubKey(MICREG)
        ' CreateSubKey opens the MICREG key, or creates it when it is missing.
        XTIPO = K_MICREG.GetValue("VXTIPO")
        ' When the values are missing, "123" and "456" are returned. Load places them in the text
        ' boxes only when XTIPO is 1 or 2.
        XUTMX = K_MICREG.GetValue("VXUTMX", "123").ToString
        XUTMY = K_MICREG.GetValue("VXUTMY", "456").ToString
        '
        K_MICREG.Close()
        '
    End Sub
    '
    '
    Private Sub GR_VAR_REGX()
        '
        K_MICREG = Registry.CurrentUser.OpenSubKey(MICREG, RegistryKeyPermissionCheck.ReadWriteSubTree)
        ' The key is opened, not created, so this relies on LE_VAR_REGX having created MICREG
        ' during Load. XTIPO is stored as a DWord.
        K_MICREG.SetValue("VXTIPO", XTIPO, RegistryValueKind.DWord)
        K_MICREG.SetValue("VXUTMX", XUTMX, RegistryValueKind.String)
        K_MICREG.SetValue("VXUTMY", XUTMY, RegistryValueKind.String)
        K_MICREG.Close()
        '
    End Sub
    '
    Private Sub TXTUTMX_BeforeUpdate(ByVal Cancel As Boolean)
        '
        TXTUTMX.Text = Format(Val(TXTUTMX.Text), "0.000")
        '
    End Sub
    ''' <summary>
    ''' Val then "0.000" normalizes the box, e.g. "7468000" becomes "7468000.000" and non-numeric
    ''' text becomes "0.000".
    ''' </summary>
    Private Sub TXTUTMY_BeforeUpdate(ByVal Cancel As Boolean)
        '
        TXTUTMY.Text = Format(Val(TXTUTMY.Text), "0.000")
        '
    End Sub
    '
    Private Sub BTMARCAPT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        '
        XTIPO = 3
        '
        GR_VAR_REGX()
        ' Each closing button stores its own XTIPO code (3 here, 1 and 2 below). Load restores
        ' coordinates only for 1 and 2.
        Me.Close()
        '
    End Sub
    '
    Private Sub BTSELEPT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        '
        XTIPO = 1
        '
        GR_VAR_REGX()
        ' Stores XTIPO 1 so the next Load copies XUTMX and XUTMY into the text boxes.
        Me.Close()

    End Sub
    '
    Private Sub BTINDIPT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        '
        XTIPO = 2
        '
        GR_VAR_REGX()
        ' Stores XTIPO 2, which Load treats the same way as 1.
        Me.Close()
        '
    End Sub
    '
    '
    '
    Private Function GRAUS(ByRef ANGR As Double) As Double
        '
        GRAUS = ANGR * (180.0# / (4.0# * Math.Atan(1)))
        '
    End Function
    '
    Private Function RADIANOS(ByRef ANGG As Double) As Double
        '
        RADIANOS = ANGG * (4.0# * Math.Atan(1) / 180.0#)
        '
    End Function
    '
    ' CONVERTE DMS TO DG.DM
    '
    Public Function DEGGMS(ByVal AngDeg As Double) As Double
        '
        Dim AAA, BBB, CCC As Double
        '
        Dim SINAL As Integer

        ' The sign is removed here and restored in the final expression, so negative angles split
        ' on their magnitude.
        Dim length As Double

        SINAL = Math.Sign(AngDeg)
        AngDeg = AngDeg * SINAL

        ' Resets the shared PI field that CALCULA_UTMGEO uses for degree conversion.
        PI = 4.0# * Math.Atan(1)

        length = Math.Round(AngDeg, 9)

        AAA = Fix(length)
        ' Minutes are rounded to seven places, and a result of 60 carries into the degrees.
        length = Math.Round((length - AAA) * 60, 7)

        If length >= 60 Then length = length - 60 : AAA += 1

        BBB = Fix(length)

        If (BBB >= 60) Then
            BBB = BBB - 60
            AAA += 1
        End If

        CCC = (length - BBB) * 60

        ' Seconds that round to 60 or more fold into the next minute, and a minute count of 60
        ' then carries into the degrees.
        If Math.Round(CCC, 5) >= 60 Then
            CCC = 60 - Math.Round(CCC, 5)
            BBB = BBB + 1

            If (BBB >= 60) Then
                BBB = BBB - 60
                AAA += 1
            End If
        End If

        ' Packs as DD.MMSS, e.g. 22.7534 gives 22 + 45/100 + 12.24/10000 = 22.451224.
        DEGGMS = (AAA + (BBB / 100.0# + CCC / 10000.0#)) * SINAL

    End Function
    '
    ' CONVERTE DG.DM E GG.DM TO DMS
    '
    Public Function GMSDEG(ByVal AngGMS As Double) As Double
        '
        Dim AAA, BBB, CCC As Double
        Dim length As Double
        Dim SINAL As Integer

        SINAL = Math.Sign(AngGMS)
        AngGMS = AngGMS * SINAL
        PI = 4.0# * Math.Atan(1)
        length = AngGMS
        AAA = Fix(length)
        ' Rounding to 14 places trims binary noise so 0.451224 × 100 yields 45.1224, not
        ' 45.12239999. The result 22 + 45/60 + 12.24/3600 = 22.7534 reverses DEGGMS.
        length = Math.Round((length - AAA) * 100, 14)
        BBB = Fix(length)
        CCC = (length - BBB) * 100
        GMSDEG = (AAA + (BBB / 60.0# + CCC / 3600.0#)) * SINAL

        '
    End Function
    '
    Public Function ATanH(ByVal value As Double) As Double
        '
        ATanH = Math.Log((1 + value) / (1 - value)) / 2

    End Function

    '
    Public Function ASinH(ByVal value As Double) As Double
        '
        ASinH = Math.Log(value + Math.Sqrt(value * value + 1))
        '
    End Function
    '
    Private Sub ComboBox2_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ComboBox2.TextChanged
        '
        '
        IDATUM = ComboBox2.SelectedIndex
        '
    End Sub

    ''' <summary>
    ''' The stored IMC is what file conversion uses, while CMDCALCULA rereads the combo itself.
    ''' </summary>
    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged
        '
        '
        IMC = ComboBox3.SelectedIndex
        '
    End Sub

    ''' <summary>
    ''' The conversions take the hemisphere from ComboBox4.Text, not from this index.
    ''' </summary>
    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged
        '
        '
        IHE = ComboBox4.SelectedIndex
        '
    End Sub

    ''' <summary>
    ''' Chosen before clicking CMDSELECIONA, this decides whether column 2 is read as X or Y.
    ''' </summary>
    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged
        '
        IARQU = ComboBox5.SelectedIndex
        '
    End Sub

    ''' <summary>
    ''' ISEP is read once at the start of each file conversion.
    ''' </summary>
    Private Sub ComboBox6_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox6.SelectedIndexChanged
        '
        ISEP = ComboBox6.SelectedIndex
        '
    End Sub

    Private Sub ComboBox7_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox7.SelectedIndexChanged
        '
        IEXT = ComboBox7.SelectedIndex
        '
    End Sub

    ''' <summary>
    ''' Chooses between the two output column orders written by CMDSELECIONA.
    ''' </summary>
    Private Sub ComboBox8_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox8.SelectedIndexChanged
        '
        IARQG = ComboBox8.SelectedIndex
        '
    End Sub

End Class
