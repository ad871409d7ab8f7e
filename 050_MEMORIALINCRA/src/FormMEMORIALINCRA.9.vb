Option Compare Text

Imports Newtonsoft.Json
Imports MEMORIALINCRA.ModMEMORIALINCRA

Partial Public Class FormMEMORIALINCRA
    Inherits System.Windows.Forms.Form

#Region "VARIÁVEIS PARA INCRA ANÁLISE"


    ''' <summary>
    ''' File 2 must be open for sequential input and positioned at the first field line. LineInput
    ''' throws if it reads past the end of the file.
    ''' </summary>
    Private Sub LER_DADOSXXX()

        X01 = LineInput(2)
        X02 = LineInput(2)
        X03 = LineInput(2)
        X04 = LineInput(2)
        X05 = LineInput(2)
        X06 = LineInput(2)
        X07 = LineInput(2)
        X08 = LineInput(2)
        X09 = LineInput(2)
        X10 = LineInput(2)
        TXTCODIGO.Text = Mid(X01, 4)
        TXTIMOVEL.Text = Mid(X02, 4)
        TXTPROPRIETARIO.Text = Mid(X03, 4)
        TXTMUNICIPIO.Text = Mid(X04, 4)
        TXTESTADO.Text = Mid(X05, 4)
        TXTCOMARCA.Text = Mid(X06, 4)
        TXTMATRICULA.Text = Mid(X07, 4)
        TXTCERTIFICA.Text = Mid(X08, 4)
        TXTCPFCNPJ.Text = Mid(X09, 4)
        X11 = LineInput(2)
        X12 = LineInput(2)
        X13 = LineInput(2)
        X14 = LineInput(2)
        X15 = LineInput(2)
        X16 = LineInput(2)
        ComboBox3.Text = Mid(X15, 4)
        ComboBox4.Text = Mid(X11, 4)
        ComboBox5.Text = Mid(X12, 4)
        ComboBox6.Text = Mid(X13, 4)
        ' An empty vertex-type value falls back to the first entry of XLPONTO.
        If Mid(X14, 4) = "" Then
            ComboBox1.Text = XLPONTO(0)
        Else
            ComboBox1.Text = Mid(X14, 4)
        End If
        X17 = LineInput(2)
        X18 = LineInput(2)
        TXTCNS.Text = Mid(X17, 4)
        TXTCINCRA.Text = Mid(X18, 4)
        X19 = LineInput(2)
        ' If assigning the text to XSGL throws, XSGL is set to 1 and loading continues.
        Try
            XSGL = Mid(X19, 4)
        Catch
            XSGL = 1
        End Try
        X20 = LineInput(2)
        XNPT = Mid(X20, 4)
        If XNPT > 0 Then
            For I = 0 To XNPT - 1
                X21 = LineInput(2)
                X22 = LineInput(2)
                X23 = LineInput(2)
                X24 = LineInput(2)
                X25 = LineInput(2)
                X26 = LineInput(2)
                X27 = LineInput(2)
                X28 = LineInput(2)
                X29 = LineInput(2)
                Do While Mid(X29, 1, 3) <> "29-"
                    X28 = X28 + " " + X29
                    X29 = LineInput(2)
                Loop
                X30 = LineInput(2)
                X31 = LineInput(2)
                X32 = LineInput(2)
                X33 = LineInput(2)
                X34 = LineInput(2)
                X35 = LineInput(2)
                X36 = LineInput(2)
                X37 = LineInput(2)
                X38 = LineInput(2)
                X39 = LineInput(2)
                X40 = LineInput(2)
                X41 = LineInput(2)
                X42 = LineInput(2)
                X43 = LineInput(2)
                X44 = LineInput(2)
                X45 = LineInput(2)
                X46 = LineInput(2)
                X47 = LineInput(2)
                X48 = LineInput(2)
                X49 = LineInput(2)
                X50 = LineInput(2)
                XVERTICE(I) = Mid(X21, 4)
                XPONTO(I) = Mid(X22, 4)
                XDISTANCIA(I) = Mid(X23, 4, 17)
                XRAIO(I) = Mid(X23, 21, 20)
                XCOMP(I) = Mid(X23, 41)
                XAZIMUTE(I) = Mid(X24, 4)
                XCOORDX(I) = Mid(X25, 4)
                XCOORDY(I) = Mid(X26, 4)
                XSITUACAO(I) = Mid(X27, 4)
                XCONFRONTA(I) = Mid(X28, 4)
                XFESCALA(I) = Mid(X29, 4)
                XLATITUDE(I) = Mid(X30, 4)
                XLONGITUDE(I) = Mid(X31, 4)
                XLATDEC(I) = Mid(X32, 4)
                XLONDEC(I) = Mid(X33, 4)
                XCOORDZ(I) = Mid(X34, 4)
                XSGX(I) = Mid(X35, 4)
                XSGY(I) = Mid(X36, 4)
                XSGZ(I) = Mid(X37, 4)
                XCOORDTLX(I) = Mid(X40, 4)
                XCOORDTLY(I) = Mid(X41, 4)
                XCOORDTLZ(I) = Mid(X42, 4)
                XDISTUTM(I) = Mid(X43, 4)
                XDISTTL(I) = Mid(X44, 4)
                XAZMUTM(I) = Mid(X45, 4)
                XAZMTL(I) = Mid(X46, 4)
                XMETPOS(I) = Mid(X47, 4)
                XTIPLIM(I) = Mid(X48, 4)
                XCNS(I) = Mid(X49, 4)
                XMATR(I) = Mid(X50, 4)
            Next
            ' Any exception from refreshing the point list is swallowed, so the rest of the file
            ' is still read.
            Try
                LBPONTOS_ATUALIZA()
            Catch
            End Try
        End If

        ' All 40 closing lines are read before any is parsed, so the assignments below can follow
        ' a different order from the file.
        X51 = LineInput(2)
        X52 = LineInput(2)
        X53 = LineInput(2)
        X54 = LineInput(2)
        X55 = LineInput(2)
        X56 = LineInput(2)
        X57 = LineInput(2)
        X58 = LineInput(2)
        X59 = LineInput(2)
        X60 = LineInput(2)
        X61 = LineInput(2)
        X62 = LineInput(2)
        X63 = LineInput(2)
        X64 = LineInput(2)
        X65 = LineInput(2)
        X66 = LineInput(2)
        X67 = LineInput(2)
        X68 = LineInput(2)
        X69 = LineInput(2)
        X70 = LineInput(2)
        X71 = LineInput(2)
        X72 = LineInput(2)
        X73 = LineInput(2)
        X74 = LineInput(2)
        X75 = LineInput(2)
        X76 = LineInput(2)
        X77 = LineInput(2)
        X78 = LineInput(2)
        X79 = LineInput(2)
        X80 = LineInput(2)
        X81 = LineInput(2)
        X82 = LineInput(2)
        X83 = LineInput(2)
        X84 = LineInput(2)
        X85 = LineInput(2)
        X86 = LineInput(2)
        X87 = LineInput(2)
        X88 = LineInput(2)
        X89 = LineInput(2)
        X90 = LineInput(2)
        XDATA = Mid(X81, 4)
        XAREAM2 = Mid(X82, 4)
        XAREAHA = Mid(X83, 4)
        XPERIMETRO = Mid(X84, 4)
        XAREALOCM2 = Mid(X85, 4)
        XAREALOCHA = Mid(X86, 4)
        XPERILOCAL = Mid(X87, 4)
        XPONTO1 = Mid(X51, 4)
        XLONGIT = Mid(X52, 4)
        XLATITU = Mid(X53, 4)
        XFATORK = Mid(X54, 4)
        XCONVER = Mid(X55, 4)
        XDATUM = Mid(X56, 4)
        IDATUM = Mid(X57, 4)
        XFLAGC = Mid(X58, 4)
        XFLAGV = Mid(X59, 4)
        XFLAGIMP = Mid(X60, 4)
        Dim XX As String
        ' The azimuth setting takes two characters and the others take one. An empty value gets a
        ' default (azimuth 0, distance 2, coordinate 2, geographic 3, sigma 3), because converting ""
        ' to Integer would throw.
        XX = Mid(X61, 4, 2)
        If XX = "" Then XX = "0"
        NCDA = XX 'casas decimais do azimute 
        XX = Mid(X62, 4, 1)
        If XX = "" Then XX = "2"
        NCDD = XX 'decimais da distancia
        XX = Mid(X63, 4, 1)
        If XX = "" Then XX = "2"
        NCDC = XX 'decimais da coordenada
        XX = Mid(X64, 4, 1)
        If XX = "" Then XX = "3"
        NCDG = XX 'decimais dagrau
        XX = Mid(X65, 4, 1)
        If XX = "" Then XX = "3"
        NCDS = XX  'decimais dos sigmas

        TXTRESPONSAVEL.Text = Mid(X71, 4)
        TXTTITULO.Text = Mid(X72, 4)
        ' "CFTA" is tested before "CFT" because "CFTA" also starts with "CFT". Testing "CFT" first
        ' would set the combo to "CFT" and leave "A" at the front of the number. For example,
        ' "73-CFTA12345" gives ComboBox2 "CFTA" and TXTCREA "12345".
        If Mid(X73, 4, 4) = "CFTA" Then
            ComboBox2.Text = Mid(X73, 4, 4)
            X73 = Mid(X73, 8)
        ElseIf Mid(X73, 4, 3) = "CFT" Then
            ComboBox2.Text = Mid(X73, 4, 3)
            X73 = Mid(X73, 7)
        ElseIf Mid(X73, 4, 3) = "CRT" Then
            ComboBox2.Text = Mid(X73, 4, 3)
            X73 = Mid(X73, 7)
        ElseIf Mid(X73, 4, 3) = "CAU" Then
            ComboBox2.Text = Mid(X73, 4, 3)
            X73 = Mid(X73, 7)
        ElseIf Mid(X73, 4, 3) = "RRT" Then
            ComboBox2.Text = Mid(X73, 4, 3)
            X73 = Mid(X73, 7)
        Else
            X73 = Mid(X73, 4)
            ComboBox2.Text = "CREA"
        End If
        TXTCREA.Text = X73
        TXTART.Text = Mid(X74, 4)


        ComboBox7.Text = XLDATUM(IDATUM)
        XDATUM = XLDATUM(IDATUM)

        ' Azimuth decimals are offset by one in their list. For example, NCDA 0 selects XLNCDA(1).
        ' The other settings index their lists directly.
        ComboBox11.Text = XLNCDA(NCDA + 1)
        ComboBox12.Text = XLNCDD(NCDD)
        ComboBox13.Text = XLNCDC(NCDC)
        ComboBox14.Text = XLNCDG(NCDG)
        ComboBox15.Text = XLNCDS(NCDS)

    End Sub


#End Region
End Class
