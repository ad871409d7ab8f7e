' Saves and restores the state of a descriptive memorial shared by the form's fields and its
' parallel per-point arrays (XVERTICE, XPONTO, XDISTANCIA and the rest, counted by XNPT).
' SUB_MEMORIAL_LE_VAR fills those arrays, the text boxes, NOMEARQ and the decimal counts from a
' per-user registry key. SUB_GRAVARDADOSX then writes the same state to NOMEARQ as lines tagged
' "00-" to "90-", with one block of tags 21–50 per point. VERIFICADADOSX checks the required
' inputs. The two perimeter routines total the segment lengths into XPERIMETRO, rounding with
' NCDD.
Option Compare Text

Imports Microsoft.Win32

Partial Public Class FormMEMORIALGERAL
    Inherits System.Windows.Forms.Form

    Sub SUB_GRAVARDADOSX()

        ' Output mode truncates or creates NOMEARQ, so each save replaces the whole file. File
        ' number 2 stays in use until FileClose at the end.
        FileOpen(2, NOMEARQ, OpenMode.Output)

        PrintLine(2, "00**GERAL")
        PrintLine(2, "01-")
        PrintLine(2, "02-" & TXT02.Text)
        PrintLine(2, "03-" & TXT03.Text)
        PrintLine(2, "04-" & TXT04.Text)
        PrintLine(2, "05-" & TXT05.Text)
        PrintLine(2, "06-" & TXT06.Text)
        PrintLine(2, "07-" & TXT07.Text)
        PrintLine(2, "08-" & TXT08.Text)
        PrintLine(2, "09-" & TXT09.Text)
        ' Fixed-width columns: the distance is padded to 17 characters and the radius to 20,
        ' followed by the length. PadRight never truncates, so a distance longer than 17
        ' characters pushes the later columns right.
        PrintLine(2, "10-" & TXT10.Text)
        PrintLine(2, "11-" & XMC)
        PrintLine(2, "12-" & ComboBox5.Text)
        PrintLine(2, "13-" & ComboBox6.Text)
        PrintLine(2, "14-" & ComboBox10.Text)
        PrintLine(2, "15-" & TXT15.Text)
        PrintLine(2, "16-" & TXT16.Text)
        PrintLine(2, "17-" & TXT17.Text)
        PrintLine(2, "18-" & TXT18.Text)
        PrintLine(2, "19-")
        PrintLine(2, "20-" & XNPT)

        If (XNPT > 0) Then
            For I As Short = 0 To XNPT - 1
                PrintLine(2, "21-" & XVERTICE(I))
                PrintLine(2, "22-" & XPONTO(I))
                PrintLine(2, "23-" & XDISTANCIA(I).PadRight(17, " "c) & XRAIO(I).PadRight(20, " "c) & XCOMP(I))
                PrintLine(2, "24-" & XAZIMUTE(I))
                PrintLine(2, "25-" & XCOORDX(I))
                PrintLine(2, "26-" & XCOORDY(I))
                PrintLine(2, "27-" & XSITUACAO(I))
                PrintLine(2, "28-" & XCONFRONTA(I))
                ' For these VIXTIPO values the scale factor and latitude/longitude are recomputed
                ' from the point's X/Y instead of using the stored arrays. VUTMX/VUTMY are the
                ' inputs to CONVERTEUTMGEO, which must run before the convergence/scale routine
                ' that reads VLA/VLO.
                If VIXTIPO = 4 Or VIXTIPO = 51 Or VIXTIPO = 52 Or VIXTIPO = 6 Then
                    VUTMX = XCOORDX(I)
                    VUTMY = XCOORDY(I)
                    CONVERTEUTMGEO()
                    CALCULA_CONVERGENCIA_FATORDEESCALA()
                    ' Only the first point's results are kept as the reference values written
                    ' later under tags 51–55. For other VIXTIPO values those tags keep whatever
                    ' XPONTOX etc. already held, for example from the registry.
                    If I = 0 Then
                        XPONTOX = XPONTO(I)
                        XLONGIT = VLO
                        XLATITU = VLA
                        XFATORK = VFATORESCALA
                        XCONVER = VCM
                    End If

                    PrintLine(2, "29-" & VFATORESCALA)
                    PrintLine(2, "30-" & VLA)
                    PrintLine(2, "31-" & VLO)

                Else
                    PrintLine(2, "29-" & XFESCALA(I))
                    PrintLine(2, "30-" & XLATITUDE(I))
                    PrintLine(2, "31-" & XLONGITUDE(I))
                End If
                PrintLine(2, "32-" & XLATDEC(I))
                PrintLine(2, "33-" & XLONDEC(I))
                PrintLine(2, "34-" & XCOORDZ(I))
                PrintLine(2, "35-")
                PrintLine(2, "36-")
                PrintLine(2, "37-")
                PrintLine(2, "38-")
                PrintLine(2, "39-")
                PrintLine(2, "40-")
                PrintLine(2, "41-")
                PrintLine(2, "42-")
                PrintLine(2, "43-")
                PrintLine(2, "44-")
                PrintLine(2, "45-")
                PrintLine(2, "46-")
                PrintLine(2, "47-")
                PrintLine(2, "48-")
                PrintLine(2, "49-")
                PrintLine(2, "50-")
            Next
        End If

        ' Written once after all point blocks, so a reader must skip XNPT blocks of 30 lines each
        ' to reach these tags.
        PrintLine(2, "51-" & XPONTOX)
        PrintLine(2, "52-" & XLONGIT)
        PrintLine(2, "53-" & XLATITU)
        PrintLine(2, "54-" & XFATORK)
        PrintLine(2, "55-" & XCONVER)
        ' Fills XDATUM from the datum list when empty, changing the form state as well as the
        ' file.
        If XDATUM = "" Then XDATUM = XLDATUM(IDATUM)

        PrintLine(2, "56-" & XDATUM)
        PrintLine(2, "57-" & IDATUM)
        PrintLine(2, "58-" & XFLAGC)
        PrintLine(2, "59-" & XFLAGV)
        PrintLine(2, "60-")
        ' Val turns the stored decimal counts into numbers, so the file holds plain numerals.
        PrintLine(2, "61-" & Val(NCDA))
        PrintLine(2, "62-" & Val(NCDD))
        PrintLine(2, "63-" & Val(NCDC))
        PrintLine(2, "64-" & Val(NCDG))
        PrintLine(2, "65-")
        PrintLine(2, "66-")
        PrintLine(2, "67-")
        PrintLine(2, "68-")
        PrintLine(2, "69-")
        PrintLine(2, "70-")
        PrintLine(2, "71-" & TXTRESPONSAVEL.Text)
        PrintLine(2, "72-" & TXTTITULO.Text)
        PrintLine(2, "73-" & TXTCREA.Text)
        PrintLine(2, "74-" & TXT74.Text)
        ' Tags 75–78 carry TXT81–TXT84, not text boxes numbered like the tags.
        PrintLine(2, "75-" & TXT81.Text)
        PrintLine(2, "76-" & TXT82.Text)
        PrintLine(2, "77-" & TXT83.Text)
        PrintLine(2, "78-" & TXT84.Text)
        PrintLine(2, "79-")
        PrintLine(2, "80-")
        PrintLine(2, "81-" & XDATA)
        PrintLine(2, "82-" & XAREAM2)
        PrintLine(2, "83-" & XAREAHA)
        PrintLine(2, "84-" & XPERIMETRO)
        PrintLine(2, "85-")
        PrintLine(2, "86-")
        PrintLine(2, "87-")
        PrintLine(2, "88-")
        PrintLine(2, "89-")
        PrintLine(2, "90-")
        FileClose(2)

    End Sub

    ''' <summary>
    ''' Checks the required fields in a fixed order. At the first failure it focuses that control,
    ''' shows the message and returns, leaving XFLAGVERIFICA unchanged. The flag is set to False
    ''' only when every check passes.
    ''' </summary>
    Sub VERIFICADADOSX()

        If TXT02.Text = "" Then
            TXT02.Focus()
            MsgBox("*** Informe o Imovel. ***", MsgBoxStyle.ApplicationModal)
            Exit Sub
        End If

        If TXT03.Text = "" Then
            TXT03.Focus()
            MsgBox("*** Informe o Proprietario. ***", MsgBoxStyle.ApplicationModal)
            Exit Sub
        End If

        If TXT04.Text = "" Then
            TXT04.Focus()
            MsgBox("*** Informe o Municipio. ***", MsgBoxStyle.ApplicationModal)
            Exit Sub
        End If

        If TXT05.Text = "" Then
            TXT05.Focus()
            MsgBox("*** Informe o Estado. ***", MsgBoxStyle.ApplicationModal)
            Exit Sub
        End If

        ' Val("0") is just 0, so this fires when no points have been selected.
        If XNPT = Val("0") Then
            CMDSELECIONARPOLILINHA.Focus()
            MsgBox("*** Não há Pontos Selecionados. ***", MsgBoxStyle.ApplicationModal)
            Exit Sub
        End If

        If ComboBox5.Text = "" Then
            ComboBox5.Focus()
            MsgBox("*** Selecione uma ESCALA. ***", MsgBoxStyle.ApplicationModal)
            Exit Sub
        End If

        If ComboBox6.Text = "" Then
            ComboBox6.Focus()
            MsgBox("*** Selecione um FORMATO. ***", MsgBoxStyle.ApplicationModal)
            Exit Sub
        End If

        XFLAGVERIFICA = False

    End Sub

    ''' <summary>
    ''' Sums the segment lengths, taking XCOMP when it rounds to a nonzero value and the straight
    ''' distance otherwise, each rounded to NCDD decimals. Example with NCDD = 2: XCOMP "0" with
    ''' XDISTANCIA "10.456" adds 10.46, then XCOMP "15.2" adds 15.2, giving 25.66. Val reads only a
    ''' period as the decimal mark.
    ''' </summary>
    Sub SUB_PERIMETRO()

        If XNPT > 0 Then
            Dim VPERIMETRO As Double
            Dim VPERIM As Double
            VPERIMETRO = Val("0")

            For I = 0 To XNPT - 1
                VPERIM = Val(XCOMP(I))

                VPERIM = Math.Round(Val(XCOMP(I)), NCDD)
                ' A blank or unparseable XCOMP also gives 0 here, so such segments fall back to
                ' the distance.
                If VPERIM = Val("0") Then
                    VPERIMETRO = VPERIMETRO + Math.Round(Val(XDISTANCIA(I)), NCDD)
                Else
                    VPERIMETRO = VPERIMETRO + VPERIM
                End If

            Next

            ' Double.ToString follows the current culture and may use a comma. Replacing it with a
            ' period keeps XPERIMETRO readable by Val.
            XPERIMETRO = VPERIMETRO.ToString.Replace(",", ".")
            TXT44.Text = XPERIMETRO
        End If

    End Sub

    ''' <summary>
    ''' Counts only the straight distances, ignoring XCOMP. Each distance goes through FormatNumber
    ''' with NCDD decimals and back through Val before being added.
    ''' </summary>
    Sub SUB_PERIMETROX()

        If XNPT > 0 Then
            Dim VPERIMETRO As Double = Val("0")
            For I = 0 To XNPT - 1
                VPERIMETRO = VPERIMETRO + Val(FormatNumber(XDISTANCIA(I), NCDD))
            Next

            ' The Double is converted to text in the current culture when stored in XPERIMETRO.
            XPERIMETRO = VPERIMETRO
            TXT44.Text = XPERIMETRO
        End If

    End Sub

    Sub SUB_MEMORIAL_LE_VAR()

        ' The key is created when missing, and VSXIDE, VSXIDEV and VSXDRV read as empty until the
        ' caller writes them.
        K_MGEREG = Registry.CurrentUser.CreateSubKey(MGEREG)
        VSXIDE = K_MGEREG.GetValue("VSXIDE", "").ToString
        VSXIDEV = K_MGEREG.GetValue("VSXIDEV", "").ToString
        VSXDRV = K_MGEREG.GetValue("VSXDRV", "").ToString
        VSXIDELIC = K_MGEREG.GetValue("VSXIDELIC", "").ToString

        VSXUSERR3 = K_MGEREG.GetValue("VSXUSERR3", "").ToString
        TXT11.Text = VSXUSERR3
        If VSXIDELIC <> "" Then LBLVSXIDELIC.Text = VSXIDELIC

        VSXMEARQ = K_MGEREG.GetValue("VSXMEARQ", "").ToString
        ' NOMEARQ is replaced only when the saved path still exists on disk; otherwise it keeps
        ' its prior value.
        If IO.File.Exists(VSXMEARQ) Then NOMEARQ = VSXMEARQ
        ' This read has no default, so a missing value yields Nothing.
        VIXTIPO = K_MGEREG.GetValue("VIXTIPO")
        VSXNFONTE = K_MGEREG.GetValue("VSXNFONTE", "Arial").ToString
        ' The GetValue default applies only when the value is absent, so a stored empty string
        ' needs this extra check. The meridian ("45") and hemisphere ("S") below follow the same
        ' pattern.
        If VSXNFONTE = "" Then VSXNFONTE = "Arial"
        ComboBox12.Text = VSXNFONTE

        TXT02.Text = K_MGEREG.GetValue("VSXIMOVEL", "").ToString
        TXT03.Text = K_MGEREG.GetValue("VSXPROPRIETARIO", "").ToString
        TXT04.Text = K_MGEREG.GetValue("VSXMUNICIPIO", "").ToString
        TXT05.Text = K_MGEREG.GetValue("VSXESTADO", "").ToString
        TXT06.Text = K_MGEREG.GetValue("VSX06", "").ToString
        TXT07.Text = K_MGEREG.GetValue("VSX07", "").ToString
        TXT08.Text = K_MGEREG.GetValue("VSX08", "").ToString
        TXT09.Text = K_MGEREG.GetValue("VSX09", "").ToString
        TXT10.Text = K_MGEREG.GetValue("VSX10", "").ToString

        XMC = K_MGEREG.GetValue("VSXMERIDIANO", "").ToString
        If XMC = "" Then XMC = "45"
        ComboBox4.Text = XMC
        XHE = K_MGEREG.GetValue("VSXHEMISFERIO", "").ToString
        If XHE = "" Then XHE = "S"
        ComboBox3.Text = XHE
        ComboBox5.Text = K_MGEREG.GetValue("VSXESCALA", "2000").ToString
        ComboBox6.Text = K_MGEREG.GetValue("VSXFORMATO", "A0").ToString
        ComboBox10.Text = K_MGEREG.GetValue("VSXMODMEM", "GERAL").ToString
        TXT15.Text = K_MGEREG.GetValue("VSX15", "").ToString
        TXT16.Text = K_MGEREG.GetValue("VSX16", "").ToString
        TXT17.Text = K_MGEREG.GetValue("VSX17", "").ToString
        TXT18.Text = K_MGEREG.GetValue("VSX18", "").ToString
        TXTRESPONSAVEL.Text = K_MGEREG.GetValue("VSXRESPONSAVEL", "").ToString
        TXTTITULO.Text = K_MGEREG.GetValue("VSXTITULO", "").ToString
        TXTCREA.Text = K_MGEREG.GetValue("VSXCREA", "").ToString
        TXT74.Text = K_MGEREG.GetValue("VSX74", "").ToString
        ' XNPT decides how many indexed values are read. Per-point names carry the index as a
        ' suffix, e.g. "VSXVERTICE0", "VSXVERTICE1". Each array must already hold at least XNPT
        ' entries.
        XNPT = K_MGEREG.GetValue("VSXNPT", 0)
        ' Cleared before loading, so with zero points the list stays empty, because
        ' LBPONTOS_ATUALIZA runs only when points exist.
        LBPONTOS.Items.Clear()

        If XNPT > 0 Then
            For I = 0 To XNPT - 1
                XVERTICE(I) = K_MGEREG.GetValue("VSXVERTICE" & I, "").ToString
                XPONTO(I) = K_MGEREG.GetValue("VSXPONTO" & I, "").ToString
                XDISTANCIA(I) = K_MGEREG.GetValue("VSXDISTANCIA" & I, "").ToString
                XRAIO(I) = K_MGEREG.GetValue("VSXRAIO" & I, "").ToString
                XCOMP(I) = K_MGEREG.GetValue("VSXCOMP" & I, "").ToString
                XAZIMUTE(I) = K_MGEREG.GetValue("VSXAZIMUTE" & I, "").ToString
                XCOORDX(I) = K_MGEREG.GetValue("VSXCOORDX" & I, "").ToString
                XCOORDY(I) = K_MGEREG.GetValue("VSXCOORDY" & I, "").ToString
                XSITUACAO(I) = K_MGEREG.GetValue("VSXSITUACAO" & I, "").ToString
                XCONFRONTA(I) = K_MGEREG.GetValue("VSXCONFRONTA" & I, "").ToString
                XFESCALA(I) = K_MGEREG.GetValue("VSXFESCALA" & I, "").ToString
                XLATITUDE(I) = K_MGEREG.GetValue("VSXLATITUDE" & I, "").ToString
                XLONGITUDE(I) = K_MGEREG.GetValue("VSXLONGITUDE" & I, "").ToString
                XLATDEC(I) = K_MGEREG.GetValue("VSXLATDEC" & I, "").ToString
                XLONDEC(I) = K_MGEREG.GetValue("VSXLONDEC" & I, "").ToString
                XCOORDZ(I) = K_MGEREG.GetValue("VSXCOORDZ" & I, "").ToString

            Next
            LBPONTOS_ATUALIZA()
        End If

        XDATA = K_MGEREG.GetValue("VSXDATA", "").ToString
        XAREAM2 = K_MGEREG.GetValue("VSXAREAM2", "").ToString
        XAREAHA = K_MGEREG.GetValue("VSXAREAHA", "").ToString
        XPERIMETRO = K_MGEREG.GetValue("VSXPERIMETRO", "").ToString
        ' Shows hectares then square metres, e.g. "1.5 / 15000".
        TXT43.Text = XAREAHA & " / " & XAREAM2
        TXT44.Text = XPERIMETRO
        XPONTOX = K_MGEREG.GetValue("VSXPONTOX", "").ToString
        XLONGIT = K_MGEREG.GetValue("VSXLONGIT", "").ToString
        XLATITU = K_MGEREG.GetValue("VSXLATITU", "").ToString
        XFATORK = K_MGEREG.GetValue("VSXFATORK", "").ToString
        XCONVER = K_MGEREG.GetValue("VSXCONVER", "").ToString
        XDATUM = K_MGEREG.GetValue("VSXDATUM", "").ToString

        IDATUM = K_MGEREG.GetValue("VSXIDATUM", 3)
        XFLAGC = K_MGEREG.GetValue("VSXFLAGC", "").ToString
        XFLAGV = K_MGEREG.GetValue("VSXFLAGV", "").ToString
        NCDA = K_MGEREG.GetValue("VSXNCDA", 2)
        NCDD = K_MGEREG.GetValue("VSXNCDD", 2)
        NCDC = K_MGEREG.GetValue("VSXNCDC", 2)
        NCDG = K_MGEREG.GetValue("VSXNCDG", 2)
        TXT81.Text = K_MGEREG.GetValue("VSX81", "").ToString
        TXT82.Text = K_MGEREG.GetValue("VSX82", "").ToString
        TXT83.Text = K_MGEREG.GetValue("VSX83", "").ToString
        TXT84.Text = K_MGEREG.GetValue("VSX84", "").ToString
        ' The XLNCDA list is indexed one past NCDA (NCDA = 2 reads entry 3), while the other lists
        ' are indexed by their count directly. IDATUM defaults to 3 for the datum list.
        ComboBox11.Text = XLNCDA(NCDA + 1)
        ComboBox8.Text = XLNCDD(NCDD)
        ComboBox9.Text = XLNCDC(NCDC)
        ComboBox14.Text = XLNCDG(NCDG)
        ComboBox7.Text = XLDATUM(IDATUM)

        ' The key handle stays open for the whole read and is released only here.
        K_MGEREG.Close()

    End Sub

End Class
