' Validates the memorial input fields, saves and restores the form's fields and per-point arrays
' in a key under HKEY_CURRENT_USER, sums the perimeter from those arrays, and converts
' southern-hemisphere UTM coordinates to geographic degrees, minutes and seconds.
' SUB_MEMORIAL_LE_VAR fills the controls and shared fields from the key, and SUB_MEMORIAL_GR_VAR
' writes them back. For some VIXTIPO values, GR_VAR recomputes each point's scale factor and
' coordinates through CONVERTE and CALCULA_FATOR_ESCALA, then calls SUB_PERIMETRO. CONVERTE works
' only through shared fields: it reads _utmX, _utmY, _centralMeridian and IDATUM, and writes
' _latitude, _longitude, _longitudeCm and _latitudeCm, so callers set its inputs first.
Imports Microsoft.Win32
Partial Public Class FormMEMORIAL
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Checks the fields in a fixed order and stops at the first failure, focusing that control and
    ''' showing its message. XFLAGVERIFICA is cleared only when every check passes, so a failed
    ''' check leaves the flag at whatever value it held before the call.
    ''' </summary>
    Sub VERIFICADADOSX()
        If String.IsNullOrEmpty(TXT02.Text) Then
            TXT02.Focus()
            MsgBox("*** Informe o Imovel. ***")
            Exit Sub
        End If
        If String.IsNullOrEmpty(TXT03.Text) Then
            TXT03.Focus()
            MsgBox("*** Informe o Proprietario. ***")
            Exit Sub
        End If
        If String.IsNullOrEmpty(TXT04.Text) Then
            TXT04.Focus()
            MsgBox("*** Informe o Municipio. ***")
            Exit Sub
        End If
        If String.IsNullOrEmpty(TXT05.Text) Then
            TXT05.Focus()
            MsgBox("*** Informe o Estado. ***")
            Exit Sub
        End If
        ' A point count of zero stops here, with focus on the polyline selection button.
        If _pointCount = "0" Then
            CMDSELECIONARPOLILINHA.Focus()
            MsgBox("*** Não há Pontos Selecionados. ***")
            Exit Sub
        End If
        If String.IsNullOrEmpty(ComboBox5.Text) Then
            ComboBox5.Focus()
            MsgBox("*** Selecione uma ESCALA. ***")
            Exit Sub
        End If
        If String.IsNullOrEmpty(ComboBox6.Text) Then
            ComboBox6.Focus()
            MsgBox("*** Selecione um FORMATO. ***")
            Exit Sub
        End If
        XFLAGVERIFICA = False
    End Sub

    ''' <summary>
    ''' With no points it returns at once, leaving XPERIMETRO and TXT44 unchanged. Each point's
    ''' rounded XCOMP value is used, but a value that rounds to 0 (including an empty or non-numeric
    ''' string, since Val gives 0) falls back to XDISTANCIA. Example with _cddIndex = 2: XCOMP(0) =
    ''' "" and XDISTANCIA(0) = "12.125" give 12.13 (midpoint rounded away from zero); XCOMP(1) =
    ''' "7.5" gives 7.5; the total is 19.63.
    ''' </summary>
    Sub SUB_PERIMETRO()
        If _pointCount <= 0 Then Exit Sub
        Dim DISTANCIA As Double
        Dim PERIMETRO As Double = 0
        For I = 0 To _pointCount - 1
            DISTANCIA = Math.Round(Val(XCOMP(I)), _cddIndex, MidpointRounding.AwayFromZero)
            If DISTANCIA = 0 Then
                DISTANCIA = Math.Round(Val(XDISTANCIA(I)), _cddIndex, MidpointRounding.AwayFromZero) 'CALCULO DO PERIMETRO DO ARCO
            End If
            PERIMETRO = PERIMETRO + DISTANCIA
        Next
        ' Rounding happens per segment before summing, so the total can differ from rounding the
        ' exact sum. FormatNumber applies the regional number format to the text kept in
        ' XPERIMETRO.
        XPERIMETRO = FormatNumber(PERIMETRO, _cddIndex)
        TXT44.Text = XPERIMETRO
    End Sub
    ''' <summary>
    ''' Opens MLUREG read-only under the current user and copies each stored value into a control or
    ''' shared field. Values read with a default fall back to it when absent: scale "2000", format
    ''' "A4", model "MODELO-1", datum index 3, and both decimal indexes 2.
    ''' </summary>
    Sub SUB_MEMORIAL_LE_VAR() 'LE DO REGISTRO WINDOWS

        K_MLUREG = Registry.CurrentUser.OpenSubKey(MLUREG)
        IdeName = K_MLUREG.GetValue("VSXIDE").ToString
        IdeVersion = K_MLUREG.GetValue("VSXIDEV").ToString
        VSXDRV = K_MLUREG.GetValue("VSXDRV").ToString
        VSXDRVT = K_MLUREG.GetValue("VSXDRVT").ToString
        IdeLicense = K_MLUREG.GetValue("VSXIDELIC", "").ToString
        ' The license label keeps its current text when no license value is stored.
        If IdeLicense <> "" Then LicenseLabel.Text = IdeLicense
        DataFileName = K_MLUREG.GetValue("VSXARQD", "").ToString
        VSXMEARQ = K_MLUREG.GetValue("VSXMEARQ", "").ToString
        VIXTIPO = K_MLUREG.GetValue("VIXTIPO")
        TXT02.Text = K_MLUREG.GetValue("VSXIMOVEL", "").ToString
        TXT03.Text = K_MLUREG.GetValue("VSXPROPRIETARIO", "").ToString
        TXT04.Text = K_MLUREG.GetValue("VSXMUNICIPIO", "").ToString
        TXT05.Text = K_MLUREG.GetValue("VSXESTADO", "").ToString
        TXT06.Text = K_MLUREG.GetValue("VSX06", "").ToString
        TXT07.Text = K_MLUREG.GetValue("VSX07", "").ToString
        TXT08.Text = K_MLUREG.GetValue("VSX08", "").ToString
        TXT09.Text = K_MLUREG.GetValue("VSX09", "").ToString
        TXT10.Text = K_MLUREG.GetValue("VSX10", "").ToString
        _centralMeridian = K_MLUREG.GetValue("VSXMERIDIANO", "").ToString
        ComboBox4.Text = _centralMeridian
        ComboBox5.Text = K_MLUREG.GetValue("VSXESCALA", "2000").ToString
        ComboBox6.Text = K_MLUREG.GetValue("VSXFORMATO", "A4").ToString
        ComboBox10.Text = K_MLUREG.GetValue("VSXMODMEM", "MODELO-1").ToString
        TXT15.Text = K_MLUREG.GetValue("VSX15", "").ToString
        TXT16.Text = K_MLUREG.GetValue("VSX16", "").ToString
        TXT17.Text = K_MLUREG.GetValue("VSX17", "").ToString
        TXT18.Text = K_MLUREG.GetValue("VSX18", "").ToString
        TXTRESPONSAVEL.Text = K_MLUREG.GetValue("VSXRESPONSAVEL", "").ToString
        TXTTITULO.Text = K_MLUREG.GetValue("VSXTITULO", "").ToString
        TXTCREA.Text = K_MLUREG.GetValue("VSXCREA", "").ToString
        TXT74.Text = K_MLUREG.GetValue("VSX74", "").ToString
        ' The count is stored as a DWORD and bounds the per-point loop. Every X array must hold at
        ' least this many entries.
        _pointCount = K_MLUREG.GetValue("VSXNPT", 0)
        ' The list is emptied even when no points are stored, so a zero count leaves it blank.
        LBPONTOS.Items.Clear()
        If _pointCount > 0 Then
            For I = 0 To _pointCount - 1
                XVERTICE(I) = K_MLUREG.GetValue("VSXVERTICE" & I, "").ToString
                XPONTO(I) = K_MLUREG.GetValue("VSXPONTO" & I, "").ToString
                XDISTANCIA(I) = K_MLUREG.GetValue("VSXDISTANCIA" & I, "").ToString
                XRAIO(I) = K_MLUREG.GetValue("VSXRAIO" & I, "").ToString
                XCOMP(I) = K_MLUREG.GetValue("VSXCOMP" & I, "").ToString
                XAZIMUTE(I) = K_MLUREG.GetValue("VSXAZIMUTE" & I, "").ToString
                XCOORDX(I) = K_MLUREG.GetValue("VSXCOORDX" & I, "").ToString
                XCOORDY(I) = K_MLUREG.GetValue("VSXCOORDY" & I, "").ToString
                XSITUACAO(I) = K_MLUREG.GetValue("VSXSITUACAO" & I, "").ToString
                XCONFRONTA(I) = K_MLUREG.GetValue("VSXCONFRONTA" & I, "").ToString
                XFESCALA(I) = K_MLUREG.GetValue("VSXFESCALA" & I, "").ToString
                XLATITUDE(I) = K_MLUREG.GetValue("VSXLATITUDE" & I, "").ToString
                XLONGITUDE(I) = K_MLUREG.GetValue("VSXLONGITUDE" & I, "").ToString
            Next
            ' Runs only after every array slot for the stored points has been filled.
            LBPONTOS_ATUALIZA()
        End If
        XDATA = K_MLUREG.GetValue("VSXDATA", "").ToString
        XAREAM2 = K_MLUREG.GetValue("VSXAREAM2", "").ToString
        XAREAHA = K_MLUREG.GetValue("VSXAREAHA", "").ToString
        XPERIMETRO = K_MLUREG.GetValue("VSXPERIMETRO", "").ToString
        ' Shows hectares and square metres as "ha / m2" from the stored text, without
        ' recalculating them.
        TXT43.Text = XAREAHA & " / " & XAREAM2
        TXT44.Text = XPERIMETRO
        XPONTOX = K_MLUREG.GetValue("VSXPONTOX", "").ToString
        XLONGIT = K_MLUREG.GetValue("VSXLONGIT", "").ToString
        XLATITU = K_MLUREG.GetValue("VSXLATITU", "").ToString
        XFATORK = K_MLUREG.GetValue("VSXFATORK", "").ToString
        XCONVER = K_MLUREG.GetValue("VSXCONVER", "").ToString
        XDATUM = K_MLUREG.GetValue("VSXDATUM", "").ToString
        IDATUM = K_MLUREG.GetValue("VSXIDATUM", 3)
        _flagC = K_MLUREG.GetValue("VSXFLAGC", "").ToString
        _flagV = K_MLUREG.GetValue("VSXFLAGV", "").ToString
        ' These two indexes are used both as decimal counts (SUB_PERIMETRO rounds with _cddIndex)
        ' and as positions in _cddList and _cdcList, so they must stay within those lists' bounds.
        _cddIndex = K_MLUREG.GetValue("VSXNCDD", 2)
        _cdcIndex = K_MLUREG.GetValue("VSXNCDC", 2)
        TXT81.Text = K_MLUREG.GetValue("VSX81", "").ToString
        TXT82.Text = K_MLUREG.GetValue("VSX82", "").ToString
        TXT83.Text = K_MLUREG.GetValue("VSX83", "").ToString
        TXT84.Text = K_MLUREG.GetValue("VSX84", "").ToString
        ComboBox8.Text = _cddList(_cddIndex)
        ComboBox9.Text = _cdcList(_cdcIndex)
        K_MLUREG.Close()
    End Sub
    ''' <summary>
    ''' Opens the same key for writing and stores the values LE_VAR reads. VSXIDE, VSXIDEV, VSXDRV,
    ''' VSXDRVT, VSXIDELIC and VSXARQD are read by LE_VAR but not written here.
    ''' </summary>
    Sub SUB_MEMORIAL_GR_VAR() 'GRAVA NO DO REGISTRO WINDOWS

        K_MLUREG = Registry.CurrentUser.OpenSubKey(MLUREG, RegistryKeyPermissionCheck.ReadWriteSubTree)
        K_MLUREG.SetValue("VSXMEARQ", VSXMEARQ, RegistryValueKind.String)
        K_MLUREG.SetValue("VIXTIPO", VIXTIPO, RegistryValueKind.DWord)
        K_MLUREG.SetValue("VSXIMOVEL", TXT02.Text, RegistryValueKind.String)
        K_MLUREG.SetValue("VSXPROPRIETARIO", TXT03.Text, RegistryValueKind.String)
        K_MLUREG.SetValue("VSXMUNICIPIO", TXT04.Text, RegistryValueKind.String)
        K_MLUREG.SetValue("VSXESTADO", TXT05.Text, RegistryValueKind.String)
        K_MLUREG.SetValue("VSX06", TXT06.Text, RegistryValueKind.String)
        K_MLUREG.SetValue("VSX07", TXT07.Text, RegistryValueKind.String)
        K_MLUREG.SetValue("VSX08", TXT08.Text, RegistryValueKind.String)
        K_MLUREG.SetValue("VSX09", TXT09.Text, RegistryValueKind.String)
        K_MLUREG.SetValue("VSX10", TXT10.Text, RegistryValueKind.String)
        K_MLUREG.SetValue("VSXMERIDIANO", _centralMeridian, RegistryValueKind.String)
        K_MLUREG.SetValue("VSXESCALA", ComboBox5.Text, RegistryValueKind.String)
        K_MLUREG.SetValue("VSXFORMATO", ComboBox6.Text, RegistryValueKind.String)
        K_MLUREG.SetValue("VSXMODMEM", ComboBox10.Text, RegistryValueKind.String)
        K_MLUREG.SetValue("VSXRESPONSAVEL", TXTRESPONSAVEL.Text, RegistryValueKind.String)
        K_MLUREG.SetValue("VSXTITULO", TXTTITULO.Text, RegistryValueKind.String)
        K_MLUREG.SetValue("VSXCREA", TXTCREA.Text, RegistryValueKind.String)
        K_MLUREG.SetValue("VSX74", TXT74.Text, RegistryValueKind.String)
        K_MLUREG.SetValue("VSX15", TXT15.Text, RegistryValueKind.String)
        K_MLUREG.SetValue("VSX16", TXT16.Text, RegistryValueKind.String)
        K_MLUREG.SetValue("VSX17", TXT17.Text, RegistryValueKind.String)
        K_MLUREG.SetValue("VSX18", TXT18.Text, RegistryValueKind.String)

        ' Written as a DWORD to match the integer read in LE_VAR.
        K_MLUREG.SetValue("VSXNPT", _pointCount, RegistryValueKind.DWord)
        If _pointCount > 0 Then
            For I = 0 To _pointCount - 1
                K_MLUREG.SetValue("VSXVERTICE" & I, XVERTICE(I), RegistryValueKind.String)
                K_MLUREG.SetValue("VSXPONTO" & I, XPONTO(I), RegistryValueKind.String)
                K_MLUREG.SetValue("VSXDISTANCIA" & I, XDISTANCIA(I), RegistryValueKind.String)
                K_MLUREG.SetValue("VSXRAIO" & I, XRAIO(I), RegistryValueKind.String)
                K_MLUREG.SetValue("VSXCOMP" & I, XCOMP(I), RegistryValueKind.String)
                K_MLUREG.SetValue("VSXAZIMUTE" & I, XAZIMUTE(I), RegistryValueKind.String)
                K_MLUREG.SetValue("VSXCOORDX" & I, XCOORDX(I), RegistryValueKind.String)
                K_MLUREG.SetValue("VSXCOORDY" & I, XCOORDY(I), RegistryValueKind.String)
                K_MLUREG.SetValue("VSXSITUACAO" & I, XSITUACAO(I), RegistryValueKind.String)
                K_MLUREG.SetValue("VSXCONFRONTA" & I, XCONFRONTA(I), RegistryValueKind.String)
                ' For these four VIXTIPO values, the scale factor, latitude and longitude are
                ' recomputed from each point's UTM coordinates. Only the registry receives the new
                ' values; XFESCALA, XLATITUDE and XLONGITUDE in memory keep their old contents
                ' until the next LE_VAR.
                If VIXTIPO = 4 Or VIXTIPO = 51 Or VIXTIPO = 52 Or VIXTIPO = 6 Then
                    ' CONVERTE takes its input only from _utmX and _utmY, so both must be set
                    ' before the call. VFATORESCALA is read only after CALCULA_FATOR_ESCALA has
                    ' run.
                    _utmX = XCOORDX(I)
                    _utmY = XCOORDY(I)
                    CONVERTE()
                    CALCULA_FATOR_ESCALA()
                    K_MLUREG.SetValue("VSXFESCALA" & I, VFATORESCALA, RegistryValueKind.String)
                    K_MLUREG.SetValue("VSXLATITUDE" & I, _latitude, RegistryValueKind.String)
                    K_MLUREG.SetValue("VSXLONGITUDE" & I, _longitude, RegistryValueKind.String)
                Else
                    K_MLUREG.SetValue("VSXFESCALA" & I, XFESCALA(I), RegistryValueKind.String)
                    K_MLUREG.SetValue("VSXLATITUDE" & I, XLATITUDE(I), RegistryValueKind.String)
                    K_MLUREG.SetValue("VSXLONGITUDE" & I, XLONGITUDE(I), RegistryValueKind.String)
                End If
            Next
            ' Recomputes XPERIMETRO before it is written below, so the stored perimeter matches
            ' the arrays just saved. With zero points, the previous XPERIMETRO is written
            ' unchanged.
            SUB_PERIMETRO()
        End If
        K_MLUREG.SetValue("VSXDATA", XDATA, RegistryValueKind.String)
        K_MLUREG.SetValue("VSXAREAM2", XAREAM2, RegistryValueKind.String)
        K_MLUREG.SetValue("VSXAREAHA", XAREAHA, RegistryValueKind.String)
        K_MLUREG.SetValue("VSXPERIMETRO", XPERIMETRO, RegistryValueKind.String)
        K_MLUREG.SetValue("VSXPONTOX", XPONTOX, RegistryValueKind.String)
        K_MLUREG.SetValue("VSXLONGIT", XLONGIT, RegistryValueKind.String)
        K_MLUREG.SetValue("VSXLATITU", XLATITU, RegistryValueKind.String)
        K_MLUREG.SetValue("VSXFATORK", XFATORK, RegistryValueKind.String)
        K_MLUREG.SetValue("VSXCONVER", XCONVER, RegistryValueKind.String)
        K_MLUREG.SetValue("VSXDATUM", XDATUM, RegistryValueKind.String)
        K_MLUREG.SetValue("VSXIDATUM", IDATUM, RegistryValueKind.DWord)
        K_MLUREG.SetValue("VSXFLAGC", _flagC, RegistryValueKind.String)
        K_MLUREG.SetValue("VSXFLAGV", _flagV, RegistryValueKind.String)
        K_MLUREG.SetValue("VSXNCDD", _cddIndex, RegistryValueKind.DWord)
        K_MLUREG.SetValue("VSXNCDC", _cdcIndex, RegistryValueKind.DWord)
        K_MLUREG.SetValue("VSX81", TXT81.Text, RegistryValueKind.String)
        K_MLUREG.SetValue("VSX82", TXT82.Text, RegistryValueKind.String)
        K_MLUREG.SetValue("VSX83", TXT83.Text, RegistryValueKind.String)
        K_MLUREG.SetValue("VSX84", TXT84.Text, RegistryValueKind.String)
        K_MLUREG.Close()

    End Sub
    ''' <summary>
    ''' Inverse UTM conversion for the southern hemisphere using scale factor 0.9996. IDATUM selects
    ''' the ellipsoid semi-axes A and B for indexes 0 to 3.
    ''' </summary>
    Public Sub CONVERTE()
        _pi = 3.14159265358979
        Dim A As Double
        Dim B As Double
        If IDATUM = 0 Then
            A = 6378160
            B = 6356774.71919531
        End If
        If IDATUM = 1 Then
            A = 6378388 'INTERNACIONAL
            B = 6356911.94612795 'INTERNACIONAL
        End If
        If IDATUM = 2 Then
            A = 6378137 'iagrs 80
            B = 6356752.31424518 'iagrs 80
        End If
        If IDATUM = 3 Then '    WGS-84
            A = 6378137 '    WGS-84
            B = 6356752.31
        End If

        ' E and E2 are the first and second eccentricities from A and B, and C is the polar radius
        ' of curvature A²/B. These feed the series terms below.
        Dim E As Double = Math.Sqrt(A ^ 2 - B ^ 2) / A
        Dim E2 As Double = Math.Sqrt(A ^ 2 - B ^ 2) / B
        Dim E2Q As Double = E2 ^ 2
        Dim C As Double = A * A / B
        Dim X As Double = Val(_utmX)
        Dim Y As Double = Val(_utmY)
        Dim S As String = "S"
        Dim FE As Double = Y - 10000000 'Y UTM
        ' The central meridian is stored as a positive west value and negated here. For example,
        ' "45" gives CMS = -45.
        Dim CMS As Double = Val(_centralMeridian) * -1 'CM
        Dim ZONA As Double = (CMS + 183) / 6
        Dim mi As Double = FE / 6363651.2449104
        Dim nu As Double = C / ((1 + (E2Q * Math.Cos(mi) ^ 2)) ^ 0.5) * 0.9996
        Dim x1est As Double = (X - 500000) / nu
        ' The terms a4 through d10, together with e12, f12 and g12, build the meridian arc length
        ' np. That arc length is compared with the northing to give y1est, which is then corrected
        ' by c4 into yvelho.
        Dim Aa As Double = Math.Sin(2 * mi)
        Dim a4 As Double = Aa * (Math.Cos(mi) ^ 2)
        Dim b6 As Double = mi + (Aa / 2)
        Dim c8 As Double = ((3 * b6) + a4) / 4
        Dim d10 As Double = ((5 * c8) + (a4 * (Math.Cos(mi) ^ 2))) / 3
        Dim e12 As Double = 3 / 4 * E2Q
        Dim f12 As Double = ((5 / 3) * (e12 ^ 2))
        Dim g12 As Double = ((35 / 27) * (e12 ^ 3))
        Dim np As Double = 0.9996 * C * (mi - (e12 * b6) + (f12 * c8) - (g12 * d10))
        Dim y1est As Double = (FE - np) / nu
        Dim c4 As Double = (E2Q * (x1est ^ 2)) / 2 * Math.Cos(mi) ^ 2
        Dim xvelho As Double = x1est * (1 - (c4 / 3))
        Dim yvelho As Double = y1est * (1 - c4) + mi
        ' negeY is the hyperbolic sine of xvelho. Its arctangent against cos(yvelho) gives deltaL,
        ' the longitude offset from the central meridian in radians.
        Dim negeY As Double = (Math.Exp(xvelho) - Math.Exp(-xvelho)) / 2
        Dim deltaL As Double = Math.Atan(negeY / Math.Cos(yvelho))
        Dim Lal As Double = Math.Atan(Math.Cos(deltaL) * Math.Tan(yvelho))
        ' Example: X = 500000 gives x1est = 0, negeY = 0 and deltaL = 0, so lonG equals CMS, for
        ' instance -45, formatted as 45°0'00.000" W.
        Dim [lonG] As Double = (deltaL / _pi) * 180 + CMS
        Dim latG As Double = mi + (1 + E2Q * Math.Cos(mi) ^ 2 - (1.5 * E2Q * Math.Sin(mi) * Math.Cos(mi) * (Lal - mi))) * (Lal - mi)
        Dim latGeo As Double = (latG / _pi) * 180
        Dim GR, MT, ST As Double
        Dim GRA, MTA, STA As Double
        ' Fix truncates toward zero, so for negative angles the minutes and seconds are negative
        ' as well; Abs is applied only when formatting. Example: lonG = -45.5 gives GR = -45, MT =
        ' -30 and ST = 0.
        GR = Fix([lonG])
        MT = Fix(([lonG] - GR) * 60)
        ST = ((([lonG] - GR) * 60) - MT) * 60
        GRA = Fix(latGeo)
        MTA = Fix((latGeo - GRA) * 60)
        STA = (((latGeo - GRA) * 60) - MTA) * 60
        Dim d43 As String = CStr(Math.Abs(GR))
        Dim e43 As String = CStr(Math.Abs(MT))
        Dim f43 As String = Format(Math.Abs(ST), "00.000")
        Dim EW As String
        ' Longitude exactly 0 is labelled W.
        If [lonG] > 0 Then
            EW = "E"
        Else
            EW = "W"
        End If
        _longitude = d43 & "°" & e43 & "'" & f43 & """" & " " & EW
        Dim NS As String = "S"
        Dim a43A As String = CStr(Math.Abs(GRA))
        Dim b43A As String = CStr(Math.Abs(MTA))
        Dim c43A As String = Format(Math.Abs(STA), "00.000")
        _latitude = a43A & "°" & b43A & "'" & c43A & """" & " " & NS
        ' Packs degrees, minutes and seconds into one signed D.MMSS number. Example: -45, -30 and
        ' 0 give -45.30.
        _longitudeCm = GR + (MT / 100) + (ST / 10000)
        _latitudeCm = GRA + (MTA / 100) + (STA / 10000)
    End Sub

End Class
