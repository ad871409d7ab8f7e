' GR_VAR_REGX saves the form's fields and the shared per-vertex arrays as values under a registry
' key in HKEY_CURRENT_USER. It first reads CADV from MICREG to choose one of two vertex layouts:
' with X00 "*", each vertex is one semicolon-joined record; with "**", each field of each vertex
' is its own value. For project types 4, 5, 6, 9, 31, 91 and 92, geographic values are computed
' from the UTM coordinates. CONVERTE_UTMGEO and CALCULA_CONVERGENCIA_FATORDEESCALA take their
' input through VUTMX/VUTMY and return results in shared fields such as VLA, VLO and VFATORESCALA.
' Option Compare Text makes every string comparison here case-insensitive.
Option Compare Text

Imports Microsoft.Win32

Partial Class FormMEMORIALINCRA
    Inherits System.Windows.Forms.Form

    Private Sub GR_VAR_REGX()
        ' CreateSubKey opens MICREG and MEMREG, or creates them on a first run.
        K_MICREG = Registry.CurrentUser.CreateSubKey(MICREG)
        ' The "" default means a missing CADV value becomes an empty string, so ToString has a
        ' value to convert and the "*" layout is chosen.
        XCADV = K_MICREG.GetValue("CADV", "").ToString
        K_MICREG.Close()
        ' Because of Option Compare Text, "zw2017" also matches and selects the "**" layout.
        If XCADV = "ZW2017" Then
            X00 = "**" 'INDICADOR DE LOTE DO MEMORIAL
        Else
            X00 = "*"
        End If


        ' ReadWriteSubTree opens the key for writing, and it stays open for every SetValue below
        ' until the Close at the end.
        K_MEMREG = Registry.CurrentUser.CreateSubKey(MEMREG, RegistryKeyPermissionCheck.ReadWriteSubTree)
        ' DWord values must convert to a 32-bit integer, so XTIPO, XSGL, XNPT and the X57 and
        ' X61–X65 values have to fit that range.
        K_MEMREG.SetValue("VXTIPO", XTIPO, RegistryValueKind.DWord)
        K_MEMREG.SetValue("VXARQM", XARQM, RegistryValueKind.String)
        K_MEMREG.SetValue("VSXNFONTE", ComboBox8.Text, RegistryValueKind.String)
        K_MEMREG.SetValue("X00", X00, RegistryValueKind.String)
        K_MEMREG.SetValue("X01", TXTCODIGO.Text, RegistryValueKind.String)
        K_MEMREG.SetValue("X02", TXTIMOVEL.Text, RegistryValueKind.String)
        K_MEMREG.SetValue("X03", TXTPROPRIETARIO.Text, RegistryValueKind.String)
        K_MEMREG.SetValue("X04", TXTMUNICIPIO.Text, RegistryValueKind.String)
        K_MEMREG.SetValue("X05", TXTESTADO.Text, RegistryValueKind.String)
        K_MEMREG.SetValue("X06", TXTCOMARCA.Text, RegistryValueKind.String)
        K_MEMREG.SetValue("X07", TXTMATRICULA.Text, RegistryValueKind.String)
        K_MEMREG.SetValue("X08", TXTCERTIFICA.Text, RegistryValueKind.String)
        K_MEMREG.SetValue("X09", TXTCPFCNPJ.Text, RegistryValueKind.String)
        ' X10, X16 and X75–X80 are always filled with the literal "X".
        K_MEMREG.SetValue("X10", "X", RegistryValueKind.String)
        K_MEMREG.SetValue("X11", ComboBox4.Text, RegistryValueKind.String)
        K_MEMREG.SetValue("X12", ComboBox5.Text, RegistryValueKind.String)
        K_MEMREG.SetValue("X13", ComboBox6.Text, RegistryValueKind.String)
        K_MEMREG.SetValue("X14", ComboBox1.Text, RegistryValueKind.String)
        K_MEMREG.SetValue("X15", ComboBox3.Text, RegistryValueKind.String)
        K_MEMREG.SetValue("X16", "X", RegistryValueKind.String)
        K_MEMREG.SetValue("X17", TXTCNS.Text, RegistryValueKind.String)
        K_MEMREG.SetValue("X18", TXTCINCRA.Text, RegistryValueKind.String)
        ' The local SGL calculations run only for these seven types and only when vertices exist.
        ' Any exception they raise is swallowed, so X19 below is still written with whatever value
        ' XSGL then holds.
        If XTIPO = 4 Or XTIPO = 5 Or XTIPO = 6 Or XTIPO = 9 Or XTIPO = 31 Or XTIPO = 91 Or XTIPO = 92 Then
            If XNPT > 0 Then
                Try
                    Call CALCULA_LOCAL_SGL()
                    Call CALCULA_LOCAL_SGL_IA()
                Catch
                End Try
            End If
        End If
        K_MEMREG.SetValue("X19", XSGL, RegistryValueKind.DWord)
        K_MEMREG.SetValue("X20", XNPT, RegistryValueKind.DWord)

        Dim G00 As String
        ' This is the single-record layout. Progress is written through ed only when there are
        ' more than 500 vertices, and it is numbered from 1.
        If XNPT > 0 And X00 = "*" Then
            For I = 0 To XNPT - 1
                If XNPT > 500 Then
                    ed.WriteMessage(vbCrLf & I + 1)
                End If
                X21 = XVERTICE(I)
                X22 = XPONTO(I)
                X23 = XDISTANCIA(I)
                X23A = XRAIO(I)
                X23B = XCOMP(I)
                X24 = XAZIMUTE(I)
                X25 = XCOORDX(I)
                X26 = XCOORDY(I)
                X27 = XSITUACAO(I)
                ' Semicolons in the confrontation text become colons so the joined record can
                ' still be split on ";". For example, "Rua A; lote 3" is stored as "Rua A: lote
                ' 3".
                X28 = XCONFRONTA(I).Replace(";", ":")
                ' For these types, latitude, longitude and scale factor come from converting this
                ' vertex's UTM X/Y rather than from the stored arrays.
                If XTIPO = 4 Or XTIPO = 5 Or XTIPO = 6 Or XTIPO = 9 Or XTIPO = 31 Or XTIPO = 91 Or XTIPO = 92 Then
                    VUTMX = XCOORDX(I)
                    VUTMY = XCOORDY(I)
                    Call CONVERTE_UTMGEO()
                    Call CALCULA_CONVERGENCIA_FATORDEESCALA()
                    ' The first vertex's point name, geographic position, scale factor and
                    ' convergence are kept in shared fields and written later as X51–X55.
                    If I = 0 Then
                        XPONTO1 = XPONTO(I)
                        XLONGIT = VLO
                        XLATITU = VLA
                        XFATORK = VFATORESCALA
                        XCONVER = VCM
                    End If
                    X29 = VFATORESCALA
                    X30 = VLA '6LATITUDE DMs
                    X31 = VLO '7LONGITUDE DMS
                    X32 = VLADEC '6LATITUDE DEC
                    X33 = VLODEC '7LONGITUDE DEC


                Else
                    ' For other types, the geographic values come from the stored arrays
                    ' unchanged.
                    X29 = XFESCALA(I)
                    X30 = XLATITUDE(I) '6LATITUDE DMs
                    X31 = XLONGITUDE(I) '7LONGITUDE DMS
                    X32 = XLATDEC(I) '6LATITUDE DEC
                    X33 = XLONDEC(I) '7LONGITUDE DEC
                End If
                X34 = XCOORDZ(I)
                X35 = XSGX(I)
                X36 = XSGY(I)
                X37 = XSGZ(I)
                ' Nothing is replaced with "" in the shared array itself, so later readers of
                ' XDADOSPDF and XHANDLE also see an empty string.
                If IsNothing(XDADOSPDF(I)) Then XDADOSPDF(I) = ""
                X38 = XDADOSPDF(I)
                If IsNothing(XHANDLE(I)) Then XHANDLE(I) = ""
                X39 = XHANDLE(I)
                X40 = XCOORDTLX(I)
                X41 = XCOORDTLY(I)
                X42 = XCOORDTLZ(I)
                X43 = XDISTUTM(I)
                X44 = XDISTTL(I)
                X45 = XAZMUTM(I)
                X46 = XAZMTL(I)
                X47 = XMETPOS(I)
                X48 = XTIPLIM(I)
                X49 = XCNS(I)
                X50 = XMATR(I)
                ' The record holds 32 fields in the order X21, X22, X23, X23A, X23B, X24 through
                ' X50, each followed by ";", and the whole record ends with "*".
                G00 = X21 & ";" & X22 & ";" & X23 & ";" & X23A & ";" & X23B & ";" & X24 & ";" & X25 & ";" & X26 & ";" & X27 & ";" & X28 & ";" & X29 & ";" & X30 & ";"
                G00 = G00 & X31 & ";" & X32 & ";" & X33 & ";" & X34 & ";" & X35 & ";" & X36 & ";" & X37 & ";" & X38 & ";" & X39 & ";" & X40 & ";"
                G00 = G00 & X41 & ";" & X42 & ";" & X43 & ";" & X44 & ";" & X45 & ";" & X46 & ";" & X47 & ";" & X48 & ";" & X49 & ";" & X50 & ";*"
                ' The value name is "X20" followed directly by the index, so vertex 0 is stored as
                ' "X200" and vertex 12 as "X2012"; X20 alone holds the vertex count.
                K_MEMREG.SetValue("X20" & I, G00, RegistryValueKind.String)
            Next
        End If


        ' This is the per-field layout, used when X00 is "**".
        If XNPT > 0 And X00 <> "*" Then
            For I = 0 To XNPT - 1
                If XNPT > 500 Then
                    ed.WriteMessage(vbCrLf & "GR-REG>>> " & I & "-" & X22)
                End If

                ' Each name is the field prefix followed by the vertex index; for example, vertex
                ' 3's azimuth is stored under "X243".
                K_MEMREG.SetValue("X21" & I, XVERTICE(I), RegistryValueKind.String)
                K_MEMREG.SetValue("X22" & I, XPONTO(I), RegistryValueKind.String)
                K_MEMREG.SetValue("X23" & I, XDISTANCIA(I), RegistryValueKind.String)
                K_MEMREG.SetValue("X23A" & I, XRAIO(I), RegistryValueKind.String)
                K_MEMREG.SetValue("X23B" & I, XCOMP(I), RegistryValueKind.String)
                K_MEMREG.SetValue("X24" & I, XAZIMUTE(I), RegistryValueKind.String)
                K_MEMREG.SetValue("X25" & I, XCOORDX(I), RegistryValueKind.String)
                K_MEMREG.SetValue("X26" & I, XCOORDY(I), RegistryValueKind.String)
                K_MEMREG.SetValue("X27" & I, XSITUACAO(I), RegistryValueKind.String)
                ' Here the confrontation is stored as is, because no joining by ";" takes place.
                K_MEMREG.SetValue("X28" & I, XCONFRONTA(I), RegistryValueKind.String)
                If XTIPO = 4 Or XTIPO = 5 Or XTIPO = 6 Or XTIPO = 9 Or XTIPO = 31 Or XTIPO = 91 Or XTIPO = 92 Then
                    VUTMX = XCOORDX(I)
                    VUTMY = XCOORDY(I)
                    Call CONVERTE_UTMGEO()
                    Call CALCULA_CONVERGENCIA_FATORDEESCALA()
                    ' The first-vertex capture matches the single-record branch so that X51–X55
                    ' mean the same in both layouts.
                    If I = 0 Then
                        XPONTO1 = XPONTO(I)
                        XLONGIT = VLO
                        XLATITU = VLA
                        XFATORK = VFATORESCALA
                        XCONVER = VCM
                    End If
                    K_MEMREG.SetValue("X29" & I, VFATORESCALA, RegistryValueKind.String)
                    K_MEMREG.SetValue("X30" & I, VLA, RegistryValueKind.String)
                    K_MEMREG.SetValue("X31" & I, VLO, RegistryValueKind.String)
                    K_MEMREG.SetValue("X32" & I, VLADEC, RegistryValueKind.String)
                    K_MEMREG.SetValue("X33" & I, VLODEC, RegistryValueKind.String)
                Else
                    K_MEMREG.SetValue("X29" & I, XFESCALA(I), RegistryValueKind.String)
                    K_MEMREG.SetValue("X30" & I, XLATITUDE(I), RegistryValueKind.String)
                    K_MEMREG.SetValue("X31" & I, XLONGITUDE(I), RegistryValueKind.String)
                    K_MEMREG.SetValue("X32" & I, XLATDEC(I), RegistryValueKind.String)
                    K_MEMREG.SetValue("X33" & I, XLONDEC(I), RegistryValueKind.String)
                End If
                K_MEMREG.SetValue("X34" & I, XCOORDZ(I), RegistryValueKind.String)
                K_MEMREG.SetValue("X35" & I, XSGX(I), RegistryValueKind.String)
                K_MEMREG.SetValue("X36" & I, XSGY(I), RegistryValueKind.String)
                K_MEMREG.SetValue("X37" & I, XSGZ(I), RegistryValueKind.String)
                ' RegistryKey.SetValue rejects a null value, so these two array entries are set to
                ' "" before being written.
                If IsNothing(XDADOSPDF(I)) Then XDADOSPDF(I) = ""
                K_MEMREG.SetValue("X38" & I, XDADOSPDF(I), RegistryValueKind.String)
                If IsNothing(XHANDLE(I)) Then XHANDLE(I) = ""
                K_MEMREG.SetValue("X39" & I, XHANDLE(I), RegistryValueKind.String)
                K_MEMREG.SetValue("X40" & I, XCOORDTLX(I), RegistryValueKind.String)
                K_MEMREG.SetValue("X41" & I, XCOORDTLY(I), RegistryValueKind.String)
                K_MEMREG.SetValue("X42" & I, XCOORDTLZ(I), RegistryValueKind.String)
                K_MEMREG.SetValue("X43" & I, XDISTUTM(I), RegistryValueKind.String)
                K_MEMREG.SetValue("X44" & I, XDISTTL(I), RegistryValueKind.String)
                K_MEMREG.SetValue("X45" & I, XAZMUTM(I), RegistryValueKind.String)
                K_MEMREG.SetValue("X46" & I, XAZMTL(I), RegistryValueKind.String)
                K_MEMREG.SetValue("X47" & I, XMETPOS(I), RegistryValueKind.String)
                K_MEMREG.SetValue("X48" & I, XTIPLIM(I), RegistryValueKind.String)
                K_MEMREG.SetValue("X49" & I, XCNS(I), RegistryValueKind.String)
                K_MEMREG.SetValue("X50" & I, XMATR(I), RegistryValueKind.String)
            Next
        End If
        ' SUB_PERIMETRO runs after both vertex loops and before the summary values are written.
        Call SUB_PERIMETRO()
        ' For types outside the UTM list, the loops never assign XPONTO1, XLONGIT, XLATITU,
        ' XFATORK or XCONVER, so these values are whatever the fields already held.
        K_MEMREG.SetValue("X51", XPONTO1, RegistryValueKind.String)
        K_MEMREG.SetValue("X52", XLONGIT, RegistryValueKind.String)
        K_MEMREG.SetValue("X53", XLATITU, RegistryValueKind.String)
        K_MEMREG.SetValue("X54", XFATORK, RegistryValueKind.String)
        K_MEMREG.SetValue("X55", XCONVER, RegistryValueKind.String)
        K_MEMREG.SetValue("X56", XDATUM, RegistryValueKind.String)
        ' Val reads the leading numeric part of IDATUM; for example, "3abc" gives 3 and text with
        ' no leading digits gives 0.
        K_MEMREG.SetValue("X57", Val(IDATUM), RegistryValueKind.DWord)
        K_MEMREG.SetValue("X58", XFLAGC, RegistryValueKind.String)
        K_MEMREG.SetValue("X59", XFLAGV, RegistryValueKind.String)
        K_MEMREG.SetValue("X60", XFLAGIMP, RegistryValueKind.String)
        ' CInt raises an exception when a combo box's text is empty or not numeric, and it rounds
        ' fractional text to the nearest integer, with ties going to the even number.
        K_MEMREG.SetValue("X61", CInt(ComboBox11.Text), RegistryValueKind.DWord)
        K_MEMREG.SetValue("X62", CInt(ComboBox12.Text), RegistryValueKind.DWord)
        K_MEMREG.SetValue("X63", CInt(ComboBox13.Text), RegistryValueKind.DWord)
        K_MEMREG.SetValue("X64", CInt(ComboBox14.Text), RegistryValueKind.DWord)
        K_MEMREG.SetValue("X65", CInt(ComboBox15.Text), RegistryValueKind.DWord)
        K_MEMREG.SetValue("X71", TXTRESPONSAVEL.Text, RegistryValueKind.String)
        K_MEMREG.SetValue("X72", TXTTITULO.Text, RegistryValueKind.String)
        ' For the five register prefixes, the prefix is joined to the number; for example, "CAU"
        ' and "12345" give "CAU12345". Any other choice stores only the number. Matching is
        ' case-insensitive.
        Select Case ComboBox2.Text
            Case "CRT"
                X73 = ComboBox2.Text & TXTCREA.Text
            Case "CFT"
                X73 = ComboBox2.Text & TXTCREA.Text
            Case "CFTA"
                X73 = ComboBox2.Text & TXTCREA.Text
            Case "CAU"
                X73 = ComboBox2.Text & TXTCREA.Text
            Case "RRT"
                X73 = ComboBox2.Text & TXTCREA.Text
            Case Else
                X73 = TXTCREA.Text
        End Select
        K_MEMREG.SetValue("X73", X73, RegistryValueKind.String)
        K_MEMREG.SetValue("X74", TXTART.Text, RegistryValueKind.String)
        K_MEMREG.SetValue("X75", "X", RegistryValueKind.String)
        K_MEMREG.SetValue("X76", "X", RegistryValueKind.String)
        K_MEMREG.SetValue("X77", "X", RegistryValueKind.String)
        K_MEMREG.SetValue("X78", "X", RegistryValueKind.String)
        K_MEMREG.SetValue("X79", "X", RegistryValueKind.String)
        K_MEMREG.SetValue("X80", "X", RegistryValueKind.String)
        ' X81–X87 are taken from shared fields holding the date, the areas in square metres and
        ' hectares, and the perimeters.
        K_MEMREG.SetValue("X81", XDATA, RegistryValueKind.String)
        K_MEMREG.SetValue("X82", XAREAM2, RegistryValueKind.String)
        K_MEMREG.SetValue("X83", XAREAHA, RegistryValueKind.String)
        K_MEMREG.SetValue("X84", XPERIMETRO, RegistryValueKind.String)
        K_MEMREG.SetValue("X85", XAREALOCM2, RegistryValueKind.String)
        K_MEMREG.SetValue("X86", XAREALOCHA, RegistryValueKind.String)
        K_MEMREG.SetValue("X87", XPERILOCAL, RegistryValueKind.String)


        ' Closing the key writes the pending changes and releases the handle opened at the start
        ' of the method.
        K_MEMREG.Close()
    End Sub

End Class
