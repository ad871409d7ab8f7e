' Button handlers store an output choice in VIXTIPO, call SUB_MEMORIAL_GR_VAR and close the form.
' SUB_GRAVARDADOSX saves the form and the shared point arrays to NOMEARQ as plain text, one field
' per line, each line a two-digit code, a dash and the value. SUB_LERDADOSX reads that file back
' into the same fields and controls. The point block must keep its exact line order, because the
' reader takes it by position, not by code. VERIFICADADOSX checks the required fields and reports
' through XFLAGVERIFICA. Both file routines use file number 2, and Option Compare Text makes
' string comparisons here ignore case.
Option Compare Text

Imports Microsoft.Win32

Partial Public Class FormMEMORIAL
    Inherits Form

    ''' <summary>
    ''' VIXTIPO is set before SUB_MEMORIAL_GR_VAR runs so the value is in place during the call; 51
    ''' and 52 are also among the values that make SUB_GRAVARDADOSX recompute the scale factor and
    ''' geographic coordinates.
    ''' </summary>
    Private Sub CMDGERARMEMORIALDOCLSP_Click(eventSender As Object, eventArgs As System.EventArgs) Handles CMDGERARMEMORIALDOC.Click
        VIXTIPO = 51
        SUB_MEMORIAL_GR_VAR()
        Me.Close()
    End Sub
    Private Sub CMDGERARMEMORIALRTFLSP_Click(sender As Object, e As System.EventArgs) Handles CMDGERARMEMORIALRTF.Click
        VIXTIPO = 52
        SUB_MEMORIAL_GR_VAR()
        Me.Close()
    End Sub
    Private Sub CMDVIDEOA_Click(sender As Object, e As System.EventArgs) Handles CMDVIDEOA.Click
        VIXTIPO = 7
        SUB_MEMORIAL_GR_VAR()
        Me.Close()

    End Sub

    Private Sub CMDSELECIONARLIMITES_Click(sender As Object, e As System.EventArgs) Handles CMDSELECIONARLIMITES.Click
        VIXTIPO = 8
        SUB_MEMORIAL_GR_VAR()
        Me.Close()
    End Sub

    Private Sub CMDEXPORTAXLS_Click(sender As Object, e As System.EventArgs)
        VIXTIPO = 9
        SUB_MEMORIAL_GR_VAR()
        Me.Close()


    End Sub

    Private Sub CMDEDITDOC_Click(sender As Object, e As System.EventArgs) Handles CMDEDITDOC.Click
        VIXTIPO = 11
        SUB_MEMORIAL_GR_VAR()
        Me.Close()
    End Sub

    Private Sub CMDEDITRTF_Click(sender As Object, e As System.EventArgs) Handles CMDEDITRTF.Click
        VIXTIPO = 12
        SUB_MEMORIAL_GR_VAR()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Exit always uses VIXTIPO 0; without FLAGOK the 0 is written straight to the registry instead
    ''' of going through SUB_MEMORIAL_GR_VAR.
    ''' </summary>
    Private Sub CMDSAIR_Click(eventSender As Object, eventArgs As System.EventArgs) Handles CMDSAIR.Click
        VIXTIPO = 0
        If FLAGOK Then
            SUB_MEMORIAL_GR_VAR()
        Else
            ' The key named by MLUREG must already exist under the current user, since OpenSubKey
            ' does not create it and returns Nothing for a missing key.
            K_MLUREG = Registry.CurrentUser.OpenSubKey(MLUREG, RegistryKeyPermissionCheck.ReadWriteSubTree)
            K_MLUREG.SetValue("VIXTIPO", VIXTIPO, RegistryValueKind.DWord)
            K_MLUREG.Close()
        End If
        Me.Close()
    End Sub
    ''' <summary>
    ''' Rebuilds the form from NOMEARQ, dispatching on each line's code; point data is loaded into
    ''' the shared arrays and the point list is refreshed.
    ''' </summary>
    Public Sub SUB_LERDADOSX()
        Dim VLINHA As String
        Dim VC01 As String = ""
        Dim VC02 As String = ""
        Dim VC03 As String = ""
        Dim VC04 As String = ""
        Dim VC05 As String = ""
        Dim VC06 As String = ""
        Dim VC07 As String = ""
        Dim VC08 As String = ""
        Dim VC09 As String = ""
        Dim VC10 As String = ""
        Dim VC11 As String = ""
        Dim VC12 As String = ""
        Dim VC13 As String = ""
        Dim VC14 As String = ""
        Dim VC15 As String = ""
        Dim VC16 As String = ""
        Dim VC17 As String = ""
        Dim VC18 As String = ""
        Dim VC19 As String = ""

        Dim VC20 As String
        Dim VC21 As String
        Dim VC22 As String
        Dim VC23 As String
        Dim VC24 As String
        Dim VC25 As String
        Dim VC26 As String
        Dim VC27 As String
        Dim VC28 As String
        Dim VC29 As String
        Dim VC30 As String
        Dim VC31 As String
        Dim VC41 As String
        Dim VC42 As String
        Dim VC43 As String
        Dim VC44 As String
        Dim VC51 As String
        Dim VC52 As String
        Dim VC53 As String
        Dim VC54 As String
        Dim VC55 As String
        Dim VC56 As String
        Dim VC57 As String
        Dim VC58 As String
        Dim VC59 As String
        Dim VC60 As String
        Dim VC61 As String
        Dim VC71 As String
        Dim VC72 As String
        Dim VC73 As String
        Dim VC74 As String
        Dim VC81 As String
        Dim VC82 As String
        Dim VC83 As String
        Dim VC84 As String

        ' Defaults apply when a code is absent from the file: IDATUM ends up 0, NCDD and NCDC end
        ' up 2, and the other fields end up empty.
        VC51 = "" ' PONTO-X
        VC52 = "" ' LONGITUDE
        VC53 = "" ' LATITUDE
        VC54 = "" ' FATOR K
        VC55 = "" ' Convergecia meridiana
        VC56 = "" ' Sistema de coordenadas planas
        VC57 = "0" ' Sistema de coordenadas planas
        VC58 = "" ' flag coord X e Y  
        VC59 = "" ' flag coord X e Y
        VC60 = "2" ' N° coordenadas decimais do PASSO-4
        VC61 = "2"
        VC71 = "" ' RESPONSAVEL TECNICO
        VC72 = "" ' TITULO
        VC73 = "" ' CREA
        VC74 = ""
        VC81 = ""
        VC82 = ""
        VC83 = ""
        VC84 = ""

        Dim XCODX As String

        ' Sequential input on file number 2; the file must exist and number 2 must be free.
        FileOpen(2, NOMEARQ, OpenMode.Input)
        Do While Not EOF(2)
            VLINHA = LineInput(2)
            ' The code is the first two characters and the value starts at character 4, skipping
            ' "NN-"; for "04-ABC" the code is "04" and the value "ABC".
            XCODX = Mid(VLINHA, 1, 2)

            Select Case XCODX
                Case "01"
                    VC01 = Mid(VLINHA, 4)
                Case "02"
                    VC02 = Mid(VLINHA, 4)
                Case "03"
                    VC03 = Mid(VLINHA, 4)
                Case "04"
                    VC04 = Mid(VLINHA, 4)
                Case "05"
                    VC05 = Mid(VLINHA, 4)
                Case "06"
                    VC06 = Mid(VLINHA, 4)
                Case "07"
                    VC07 = Mid(VLINHA, 4)
                Case "08"
                    VC08 = Mid(VLINHA, 4)
                Case "09"
                    VC09 = Mid(VLINHA, 4)
                Case "10"
                    VC10 = Mid(VLINHA, 4)
                Case "11"
                    VC11 = Mid(VLINHA, 4)
                Case "12"
                    VC12 = Mid(VLINHA, 4)
                Case "13"
                    VC13 = Mid(VLINHA, 4)
                Case "14"
                    VC14 = Mid(VLINHA, 4)
                Case "15"
                    VC15 = Mid(VLINHA, 4)
                Case "16"
                    VC16 = Mid(VLINHA, 4)
                Case "17"
                    VC17 = Mid(VLINHA, 4)
                Case "18"
                    VC18 = Mid(VLINHA, 4)
                Case "19"
                    VC19 = Mid(VLINHA, 4)
                Case "20"
                    VC20 = Mid(VLINHA, 4)
                    ' Val gives 0 for non-numeric text, so a bad count loads no points; XNPT
                    ' changes only when a "20" line is present.
                    XNPT = Val(VC20)
                    If XNPT > 0 Then
                        'RECARREGAR OS PONTOS NA TELA
                        For I = 0 To XNPT - 1
                            ' The 11 lines after "20" are consumed by position and their 21 to 31
                            ' prefixes are not checked, so one missing or extra line shifts every
                            ' later field; each array must hold at least XNPT elements.
                            VC21 = LineInput(2)
                            VC22 = LineInput(2)
                            VC23 = LineInput(2)
                            VC24 = LineInput(2)
                            VC25 = LineInput(2)
                            VC26 = LineInput(2)
                            VC27 = LineInput(2)
                            VC28 = LineInput(2)
                            VC29 = LineInput(2)
                            VC30 = LineInput(2)
                            VC31 = LineInput(2)
                            XVERTICE(I) = Mid(VC21, 4)
                            XPONTO(I) = Mid(VC22, 4)
                            ' The writer pads distance to 17 and XRAIO to 20 after the 3-character
                            ' prefix, so distance is characters 4 to 20, XRAIO 21 to 40 and XCOMP
                            ' from 41; "23-" & "12.34" padded to 17 & "5.00" padded to 20 & "7.85"
                            ' reads back "12.34" plus 12 spaces, "5.00" plus 16 spaces and "7.85".
                            ' The columns line up only while the values fit those widths, since
                            ' PadRight never truncates.
                            XDISTANCIA(I) = Mid(VC23, 4, 17)
                            XRAIO(I) = Mid(VC23, 21, 20)
                            XCOMP(I) = Mid(VC23, 41)
                            XAZIMUTE(I) = Mid(VC24, 4)
                            XCOORDX(I) = Mid(VC25, 4)
                            XCOORDY(I) = Mid(VC26, 4)
                            XSITUACAO(I) = Mid(VC27, 4)
                            XCONFRONTA(I) = Mid(VC28, 4)
                            XFESCALA(I) = Mid(VC29, 4)
                            XLATITUDE(I) = Mid(VC30, 4)
                            XLONGITUDE(I) = Mid(VC31, 4)
                        Next
                        ' The list is refreshed once, after all points are loaded.
                        LBPONTOS_ATUALIZA()
                    End If

                Case "41"
                    VC41 = VLINHA
                    XDATA = Mid(VC41, 4)

                Case "42"
                    VC42 = VLINHA
                    XAREAM2 = Mid(VC42, 4)
                Case "43"
                    VC43 = VLINHA
                    XAREAHA = Mid(VC43, 4)
                    ' TXT43 uses the XAREAM2 value from the "42" line, which the writer puts
                    ' before "43", so a file saved here shows both values read in this call.
                    TXT43.Text = XAREAHA + " / " + XAREAM2
                Case "44"
                    VC44 = VLINHA
                    XPERIMETRO = Mid(VC44, 4)
                    TXT44.Text = XPERIMETRO
                Case "51"
                    VC51 = Mid(VLINHA, 4)
                Case "52"
                    VC52 = Mid(VLINHA, 4)
                Case "53"
                    VC53 = Mid(VLINHA, 4)
                Case "54"
                    VC54 = Mid(VLINHA, 4)
                Case "55"
                    VC55 = Mid(VLINHA, 4)
                Case "56"
                    VC56 = Mid(VLINHA, 4)
                Case "57"
                    VC57 = Mid(VLINHA, 4)
                Case "58"
                    VC58 = Mid(VLINHA, 4)
                Case "59"
                    VC59 = Mid(VLINHA, 4)
                Case "60"
                    VC60 = Mid(VLINHA, 4)
                Case "61"
                    VC61 = Mid(VLINHA, 4)
                Case "71"
                    VC71 = Mid(VLINHA, 4)
                Case "72"
                    VC72 = Mid(VLINHA, 4)
                Case "73"
                    VC73 = Mid(VLINHA, 4)
                Case "74"
                    VC74 = Mid(VLINHA, 4)
                Case "81"
                    VC81 = Mid(VLINHA, 4)
                Case "82"
                    VC82 = Mid(VLINHA, 4)
                Case "83"
                    VC83 = Mid(VLINHA, 4)
                Case "84"
                    VC84 = Mid(VLINHA, 4)
                ' Any other code, including "" from a blank line, is only logged to the console
                ' and skipped.
                Case Else
                    Console.WriteLine("***NADA ***")
            End Select
        Loop

        TXT02.Text = VC02
        TXT03.Text = VC03
        TXT04.Text = VC04
        TXT05.Text = VC05
        TXT06.Text = VC06
        TXT07.Text = VC07
        TXT08.Text = VC08
        TXT09.Text = VC09
        TXT10.Text = VC10
        ' XMC is kept as a field as well as shown, because the writer saves XMC rather than
        ' ComboBox4's text.
        XMC = VC11
        ComboBox4.Text = XMC
        ComboBox5.Text = VC12
        ComboBox6.Text = VC13
        ' A missing or empty "14" value falls back to MODELO-1.
        If VC14 = "" Then
            ComboBox10.Text = "MODELO-1"
        Else
            ComboBox10.Text = VC14
        End If
        TXT15.Text = VC15
        TXT16.Text = VC16
        TXT17.Text = VC17
        TXT18.Text = VC18
        XPONTOX = VC51
        XLONGIT = VC52
        XLATITU = VC53
        XFATORK = VC54
        XCONVER = VC55
        XDATUM = VC56
        ' Val turns the stored text back into numbers; non-numeric text becomes 0.
        IDATUM = Val(VC57)
        XFLAGC = VC58
        XFLAGV = VC59
        NCDD = Val(VC60)
        NCDC = Val(VC61)
        ' The decimal-count combos show the XLNCDD and XLNCDC entries for the loaded counts.
        ComboBox8.Text = XLNCDD(NCDD)
        ComboBox9.Text = XLNCDC(NCDC)
        TXTRESPONSAVEL.Text = VC71
        TXTTITULO.Text = VC72
        TXTCREA.Text = VC73
        TXT74.Text = VC74

        TXT81.Text = VC81
        TXT82.Text = VC82
        TXT83.Text = VC83
        TXT84.Text = VC84


        ' The file is closed only after every control has been filled, which frees number 2 for
        ' later use.
        FileClose(2)
    End Sub
    ''' <summary>
    ''' Output mode replaces the file's contents; lines go out in the order SUB_LERDADOSX expects,
    ''' above all the 11-line point blocks.
    ''' </summary>
    Public Sub SUB_GRAVARDADOSX()

        FileOpen(2, NOMEARQ, OpenMode.Output)

        ' "01-" and "19-" are written with no value.
        PrintLine(2, "01-")
        PrintLine(2, "02-" & TXT02.Text)
        PrintLine(2, "03-" & TXT03.Text)
        PrintLine(2, "04-" & TXT04.Text)
        PrintLine(2, "05-" & TXT05.Text)
        PrintLine(2, "06-" & TXT06.Text)
        PrintLine(2, "07-" & TXT07.Text)
        PrintLine(2, "08-" & TXT08.Text)
        PrintLine(2, "09-" & TXT09.Text)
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
        'SALVAR os VÉRTICES

        PrintLine(2, "20-" & XNPT)

        ' The count is written before the blocks so the reader knows how many 11-line blocks to
        ' consume; with XNPT 0 the file goes straight from "20-0" to "41-".
        If XNPT > 0 Then
            For I As Short = 0 To XNPT - 1

                PrintLine(2, "21-" & XVERTICE(I))
                PrintLine(2, "22-" & XPONTO(I))
                ' Padding fixes the columns that SUB_LERDADOSX splits with Mid at 4, 21 and 41.
                PrintLine(2, "23-" & XDISTANCIA(I).PadRight(17, " ") & XRAIO(I).PadRight(20, " ") & XCOMP(I))
                PrintLine(2, "24-" & XAZIMUTE(I))
                PrintLine(2, "25-" & XCOORDX(I))
                PrintLine(2, "26-" & XCOORDY(I))
                PrintLine(2, "27-" & XSITUACAO(I))
                PrintLine(2, "28-" & XCONFRONTA(I))
                'SE FOR INCRA OU PRODESP OU copel(VIXTIPO = 4) OU MDT(VIXTIPO = 6) OU LSP(VIXTIPO=5152)
                If VIXTIPO = 4 Or VIXTIPO = 51 Or VIXTIPO = 52 Or VIXTIPO = 6 Then
                    VUTMX = XCOORDX(I)
                    VUTMY = XCOORDY(I)
                    CONVERTE()
                    CALCULA_FATOR_ESCALA()
                    PrintLine(2, "29-" & VFATORESCALA)
                    PrintLine(2, "30-" & VLA)
                    PrintLine(2, "31-" & VLO)

                Else
                    ' Other types write the stored values unchanged.
                    PrintLine(2, "29-" & XFESCALA(I))
                    PrintLine(2, "30-" & XLATITUDE(I))
                    PrintLine(2, "31-" & XLONGITUDE(I))
                End If

            Next
        End If
        ' The reader matches these lines by code, so among them only "42" before "43" matters for
        ' TXT43.
        PrintLine(2, "41-" & XDATA)
        PrintLine(2, "42-" & XAREAM2)
        PrintLine(2, "43-" & XAREAHA)
        PrintLine(2, "44-" & XPERIMETRO)
        PrintLine(2, "51-" & XPONTOX)
        PrintLine(2, "52-" & XLONGIT)
        PrintLine(2, "53-" & XLATITU)
        PrintLine(2, "54-" & XFATORK)
        PrintLine(2, "55-" & XCONVER)
        PrintLine(2, "56-" & XDATUM)
        PrintLine(2, "57-" & Val(IDATUM))
        PrintLine(2, "58-" & XFLAGC)
        PrintLine(2, "59-" & XFLAGV)
        PrintLine(2, "60-" & Val(NCDD))
        PrintLine(2, "61-" & Val(NCDC))


        PrintLine(2, "71-" & TXTRESPONSAVEL.Text)
        PrintLine(2, "72-" & TXTTITULO.Text)
        PrintLine(2, "73-" & TXTCREA.Text)
        PrintLine(2, "74-" & TXT74.Text)

        PrintLine(2, "81-" & TXT81.Text)
        PrintLine(2, "82-" & TXT82.Text)
        PrintLine(2, "83-" & TXT83.Text)
        PrintLine(2, "84-" & TXT84.Text)

        FileClose(2)
    End Sub

    ''' <summary>
    ''' Checks the fields in a fixed order; the first failure focuses its control, shows one modal
    ''' message and returns. Text made of spaces counts as filled.
    ''' </summary>
    Public Sub VERIFICADADOSX()
        ' IDENTIFICA
        If String.IsNullOrEmpty(TXT02.Text) Then
            TXT02.Focus()
            MsgBox("*** Informe o Imovel. ***", MsgBoxStyle.ApplicationModal)
            Exit Sub
        End If
        'PROPRIETÁRIO
        If String.IsNullOrEmpty(TXT03.Text) Then
            TXT03.Focus()
            MsgBox("*** Informe o Proprietario. ***", MsgBoxStyle.ApplicationModal)
            Exit Sub
        End If
        'MUNICIPIO
        If String.IsNullOrEmpty(TXT04.Text) Then
            TXT04.Focus()
            MsgBox("*** Informe o Municipio. ***", MsgBoxStyle.ApplicationModal)
            Exit Sub
        End If
        'ESTADO
        If String.IsNullOrEmpty(TXT05.Text) Then
            TXT05.Focus()
            MsgBox("*** Informe o Estado. ***", MsgBoxStyle.ApplicationModal)
            Exit Sub
        End If
        'CORDENADAS
        If XNPT = "0" Then
            CMDSELECIONARPOLILINHA.Focus()
            MsgBox("*** Não há Pontos Selecionados. ***", MsgBoxStyle.ApplicationModal)
            Exit Sub
        End If
        If String.IsNullOrEmpty(ComboBox5.Text) Then
            ComboBox5.Focus()
            MsgBox("*** Selecione uma ESCALA. ***", MsgBoxStyle.ApplicationModal)
            Exit Sub
        End If
        If String.IsNullOrEmpty(ComboBox6.Text) Then
            ComboBox6.Focus()
            MsgBox("*** Selecione um FORMATO. ***", MsgBoxStyle.ApplicationModal)
            Exit Sub
        End If

        ' False is reached only when every check passes; failures leave XFLAGVERIFICA as it was,
        ' so a caller must set it before the call to tell the two outcomes apart.
        XFLAGVERIFICA = False
    End Sub

End Class
