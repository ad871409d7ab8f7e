' Loads a saved record from the already-open file number 2 into the form's fields and controls.
' Each line begins with a two-character code, and its value starts at the fourth character. The
' loop handles one line per code until end of file. Code 20 gives a point count and is followed by
' eleven lines per point; these fill the per-point arrays, and then LBPONTOS_ATUALIZA refreshes
' the point list. Most values are copied into text boxes and combo boxes only after the whole file
' is read, so the order of codes matters mainly for the area line and the point block.
Option Compare Text
Imports System.Drawing.Text
Imports System.Reflection.Emit
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.StartPanel

Partial Public Class FormMEMORIALGERAL
    Inherits Form

#Region "FUNÇÕES"
    ''' <summary>
    ''' Expects file 2 to be open and positioned at its first record line, because the first line is
    ''' read before the loop starts.
    ''' </summary>
    Private Sub LER_DADOSX_VELHO()
        Dim X1 As String = LineInput(2)
        Do
            ' Mid(X1, 1, 2) is the code, and Mid(X1, 4) skips the code and one separator
            ' character, so "05 ABC" gives "ABC".
            Dim XCONTA As String = Mid(X1, 1, 2)
            If XCONTA = "02" Then
                X02 = Mid(X1, 4)
            ElseIf XCONTA = "03" Then
                X03 = Mid(X1, 4)
            ElseIf XCONTA = "04" Then
                X04 = Mid(X1, 4)
            ElseIf XCONTA = "05" Then
                X05 = Mid(X1, 4)
            ElseIf XCONTA = "06" Then
                X06 = Mid(X1, 4)
            ElseIf XCONTA = "07" Then
                X07 = Mid(X1, 4)
            ElseIf XCONTA = "08" Then
                X08 = Mid(X1, 4)
            ElseIf XCONTA = "09" Then
                X09 = Mid(X1, 4)
            ElseIf XCONTA = "10" Then
                X10 = Mid(X1, 4)
            ElseIf XCONTA = "11" Then
                X11 = Mid(X1, 4)
            ElseIf XCONTA = "12" Then
                X12 = Mid(X1, 4)
            ElseIf XCONTA = "13" Then
                X13 = Mid(X1, 4)
            ElseIf XCONTA = "14" Then
                X14 = Mid(X1, 4)
            ElseIf XCONTA = "15" Then
                X15 = Mid(X1, 4)
            ElseIf XCONTA = "16" Then
                X16 = Mid(X1, 4)
            ElseIf XCONTA = "17" Then
                X17 = Mid(X1, 4)
            ElseIf XCONTA = "18" Then
                X18 = Mid(X1, 4)
            ElseIf XCONTA = "19" Then
                X19 = Mid(X1, 4)
            ElseIf XCONTA = "20" Then
                X20 = Mid(X1, 4)
                ' The point block reads its lines directly, so the whole block is consumed here
                ' and the loop's next read gets the line after it.
                XNPT = X20
                If XNPT > 0 Then
                    ' Each point uses exactly eleven lines in a fixed order, so a count of 3
                    ' consumes 33 lines.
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
                        X30 = LineInput(2)
                        X31 = LineInput(2)
                        XVERTICE(I) = Mid(X21, 4)
                        XPONTO(I) = Mid(X22, 4)
                        ' This line holds three fixed-width columns: characters 4 to 20 are the
                        ' distance, 21 to 40 the radius, and 41 onward the last value.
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
                    Next I
                    LBPONTOS_ATUALIZA()
                End If
            ElseIf XCONTA = "41" Then
                ' Codes 41 to 44 keep the whole line as well as extracting the value after the
                ' code.
                X41 = X1
                XDATA = Mid(X41, 4)
            ElseIf XCONTA = "42" Then
                X42 = X1
                XAREAM2 = Mid(X42, 4)
            ElseIf XCONTA = "43" Then
                X43 = X1
                XAREAHA = Mid(X43, 4)
                ' Shows hectares and then square metres, using whatever XAREAM2 holds at this
                ' moment, so code 42 must come before 43 for both values to come from this file.
                TXT43.Text = XAREAHA & " / " & XAREAM2
            ElseIf XCONTA = "44" Then
                X44 = X1
                XPERIMETRO = Mid(X44, 4)
                TXT44.Text = XPERIMETRO
            ElseIf XCONTA = "51" Then
                X51 = Mid(X1, 4)
            ElseIf XCONTA = "52" Then
                X52 = Mid(X1, 4)
            ElseIf XCONTA = "53" Then
                X53 = Mid(X1, 4)
            ElseIf XCONTA = "54" Then
                X54 = Mid(X1, 4)
            ElseIf XCONTA = "55" Then
                X55 = Mid(X1, 4)
            ElseIf XCONTA = "56" Then
                X56 = Mid(X1, 4)
            ElseIf XCONTA = "57" Then
                X57 = Mid(X1, 4)
            ElseIf XCONTA = "58" Then
                X58 = Mid(X1, 4)
            ElseIf XCONTA = "59" Then
                X59 = Mid(X1, 4)
            ElseIf XCONTA = "61" Then
                X61 = Mid(X1, 4)
            ElseIf XCONTA = "62" Then
                X62 = Mid(X1, 4)
            ElseIf XCONTA = "63" Then
                X63 = Mid(X1, 4)
            ElseIf XCONTA = "64" Then
                X64 = Mid(X1, 4)
            ElseIf XCONTA = "71" Then
                X71 = Mid(X1, 4)
            ElseIf XCONTA = "72" Then
                X72 = Mid(X1, 4)
            ElseIf XCONTA = "73" Then
                X73 = Mid(X1, 4)
            ElseIf XCONTA = "74" Then
                X74 = Mid(X1, 4)
            ElseIf XCONTA = "81" Then
                X81 = Mid(X1, 4)
            ElseIf XCONTA = "82" Then
                X82 = Mid(X1, 4)
            ElseIf XCONTA = "83" Then
                X83 = Mid(X1, 4)
            ElseIf XCONTA = "84" Then
                X84 = Mid(X1, 4)
            Else : Console.WriteLine("***NADA ***")
            End If
            ' Codes with no branch are only reported to the console. EOF is checked after a line
            ' has been handled, so the last line is processed before the loop exits.
            If EOF(2) Then Exit Do
            X1 = LineInput(2)
        Loop
        TXT02.Text = X02
        TXT03.Text = X03
        TXT04.Text = X04
        TXT05.Text = X05
        TXT06.Text = X06
        TXT07.Text = X07
        TXT08.Text = X08
        TXT09.Text = X09
        TXT10.Text = X10
        XMC = X11
        ComboBox4.Text = XMC

        ComboBox5.Text = X12
        ComboBox6.Text = X13

        ' This list is offset by one, unlike the other three. For example, X61 = "0" selects
        ' XLNCDA(1), while X62 = "0" selects XLNCDD(0). CInt needs numeric text in X61 to X64.
        ComboBox11.Text = XLNCDA(CInt(X61) + 1)
        ComboBox8.Text = XLNCDD(CInt(X62))
        ComboBox9.Text = XLNCDC(CInt(X63))
        ComboBox14.Text = XLNCDG(CInt(X64))


        ' An empty code 14 value falls back to "GERAL".
        If X14 = "" Then
            ComboBox10.Text = "GERAL"
        Else
            ComboBox10.Text = X14
        End If
        TXT15.Text = X15
        TXT16.Text = X16
        TXT17.Text = X17
        TXT18.Text = X18

        XPONTOX = X51
        XLONGIT = X52
        XLATITU = X53
        XFATORK = X54
        XCONVER = X55
        XDATUM = X56
        ' IDATUM comes from code 57, and XLDATUM(IDATUM) supplies the text shown in the datum
        ' combo box.
        IDATUM = CInt(X57)
        ComboBox7.Text = XLDATUM(IDATUM)
        XFLAGC = X58
        XFLAGV = X59

        ' The combo boxes above take these indexes directly from the values read from the file.
        NCDA = CInt(X61)
        NCDD = CInt(X62)
        NCDC = CInt(X63)
        NCDG = CInt(X64)

        TXTRESPONSAVEL.Text = X71
        TXTTITULO.Text = X72
        TXTCREA.Text = X73
        TXT74.Text = X74
        TXT81.Text = X81
        TXT82.Text = X82
        TXT83.Text = X83
        TXT84.Text = X84
    End Sub


#End Region


End Class
