Option Compare Text
Imports System.DateTime
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Net.Mail
Imports System.Math
Imports Microsoft.VisualBasic

Partial Public Class FormMEMORIALINCRA
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads in a fixed order: codes 02 to 07, then 11 to 13, then 19 and 20, then eleven lines per
    ''' point, then 41 to 44, then an optional tail. Each LineInput advances the file, so a missing
    ''' or extra line shifts every later field.
    ''' </summary>
    Private Sub LER_DADOSXVV()
        X01 = X00
        X02 = LineInput(2)
        X03 = LineInput(2)
        X04 = LineInput(2)
        X05 = LineInput(2)
        X06 = LineInput(2)
        X07 = LineInput(2)
        TXTIMOVEL.Text = Mid(X02, 4)
        TXTPROPRIETARIO.Text = Mid(X03, 4)
        TXTMUNICIPIO.Text = Mid(X04, 4)
        TXTESTADO.Text = Mid(X05, 4)
        TXTCOMARCA.Text = Mid(X06, 4)
        TXTMATRICULA.Text = Mid(X07, 4)

        X11 = LineInput(2)
        X12 = LineInput(2)
        X13 = LineInput(2)

        ComboBox4.Text = Mid(X11, 4)
        ComboBox5.Text = Mid(X12, 4)
        ComboBox6.Text = Mid(X13, 4)

        X19 = LineInput(2)
        ' CInt raises an error if the text after the code is not numeric, which stops the load.
        XSGL = CInt(Mid(X19, 4))
        X20 = LineInput(2)
        XNPT = CInt(Mid(X20, 4))

        ' XNPT is the point count; with zero the loop and the list refresh are skipped. The
        ' per-point arrays must already hold at least XNPT entries.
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
                X30 = LineInput(2)
                X31 = LineInput(2)
                XVERTICE(I) = Mid(X21, 4)
                XPONTO(I) = Mid(X22, 4)
                XDISTANCIA(I) = Mid(X23, 4, 17)
                XRAIO(I) = Mid(X23, 21)
                XAZIMUTE(I) = Mid(X24, 4)
                XCOORDX(I) = Mid(X25, 4)
                XCOORDY(I) = Mid(X26, 4)
                XSITUACAO(I) = Mid(X27, 4)
                XCONFRONTA(I) = Mid(X28, 4)
                XFESCALA(I) = Mid(X29, 4)
                XLATITUDE(I) = Mid(X30, 4)
                XLONGITUDE(I) = Mid(X31, 4)
            Next I
            ' Errors while refreshing the point list are discarded so the rest of the file is
            ' still read.
            Try
                LBPONTOS_ATUALIZA()
            Catch
            End Try
        End If

        X41 = LineInput(2)
        X42 = LineInput(2)
        X43 = LineInput(2)
        X44 = LineInput(2)

        XDATA = Mid(X41, 4)
        XAREAM2 = Mid(X42, 4)
        XAREAHA = Mid(X43, 4)
        XPERIMETRO = Mid(X44, 4)

        If Not EOF(2) Then
            X51 = LineInput(2)
            X52 = LineInput(2)
            X53 = LineInput(2)
            X54 = LineInput(2)
            X55 = LineInput(2)
            ' Defaults keep the code prefix so the same Mid parsing applies, e.g. "60-2" gives
            ' NCDD 2.
            If Not EOF(2) Then X56 = LineInput(2) Else X56 = "56-"
            If Not EOF(2) Then X57 = LineInput(2) Else X57 = "57-0"
            If Not EOF(2) Then X58 = LineInput(2) Else X58 = "58-"
            If Not EOF(2) Then X59 = LineInput(2) Else X59 = "59-"
            If Not EOF(2) Then X60 = LineInput(2) Else X60 = "60-2"
            If Not EOF(2) Then X61 = LineInput(2) Else X61 = "61-2 0"
            If Not EOF(2) Then X71 = LineInput(2) Else X71 = "71-"
            If Not EOF(2) Then X72 = LineInput(2) Else X72 = "72-"
            If Not EOF(2) Then X73 = LineInput(2) Else X73 = "73-"
            If Not EOF(2) Then X74 = LineInput(2) Else X74 = "74-"
            XPONTO1 = Mid(X51, 4)
            XLONGIT = Mid(X52, 4)
            XLATITU = Mid(X53, 4)
            XFATORK = Mid(X54, 4)
            XCONVER = Mid(X55, 4)
            XDATUM = Mid(X56, 4)
            IDATUM = CInt(Mid(X57, 4))
            XFLAGC = Mid(X58, 4)
            XFLAGV = Mid(X59, 4)
            NCDD = CInt(Mid(X60, 4))
            NCDC = CInt(Mid(X61, 4, 1))
            If Mid(X61, 6, 1) = "" Then
                NCDA = 0
            Else
                NCDA = CInt(Mid(X61, 6, 1))
            End If
            TXTRESPONSAVEL.Text = Mid(X71, 4)
            TXTTITULO.Text = Mid(X72, 4)

            ' "CFTA" is tested before "CFT" because "CFT" also matches the start of "CFTA". For
            ' example, "73-CFTA123" gives ComboBox2 "CFTA" and TXTCREA "123". With no known
            ' prefix, the whole text is the number and ComboBox2 becomes "CREA".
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
        Else
            XPONTO1 = ""
            XLONGIT = ""
            XLATITU = ""
            XFATORK = ""
            XCONVER = ""
            XDATUM = ""
            IDATUM = 0
            NCDA = 0
            NCDD = 2
            NCDC = 3
            NCDG = 3
            NCDS = 3

            TXTRESPONSAVEL.Text = ""
            TXTTITULO.Text = ""
            TXTCREA.Text = ""
            TXTART.Text = ""
        End If

        ComboBox7.Text = XLDATUM(IDATUM)
        XDATUM = XLDATUM(IDATUM)

        ' The XLNCDA lookup is offset by one, so NCDA 0 selects entry 1.
        ComboBox11.Text = XLNCDA(NCDA + 1)
        ComboBox12.Text = XLNCDD(NCDD)
        ComboBox13.Text = XLNCDC(NCDC)
        ComboBox14.Text = XLNCDG(NCDG)
        ComboBox15.Text = XLNCDS(NCDS)
    End Sub

    Private Sub GRAVAR_DADOSX()
        ' X00 is set to "*" just before the test, so saving goes through GRAVAR_DADOSX00.
        X00 = "*"
        If X00 = "*" Then
            GRAVAR_DADOSX00()
        Else
            GRAVAR_DADOSXXX()
        End If
    End Sub

    Private Sub GRAVAR_DADOSX00()
        ' Output mode replaces any existing contents of XARQM. Codes with no value are still
        ' written with an empty body so every code keeps its line.
        FileOpen(2, XARQM, OpenMode.Output, OpenAccess.Write)
        PrintLine(2, "00**INCRA")
        PrintLine(2, "01-" + TXTCODIGO.Text)
        PrintLine(2, "02-" + TXTIMOVEL.Text)
        PrintLine(2, "03-" + TXTPROPRIETARIO.Text)
        PrintLine(2, "04-" + TXTMUNICIPIO.Text)
        PrintLine(2, "05-" + TXTESTADO.Text)
        PrintLine(2, "06-" + TXTCOMARCA.Text)
        PrintLine(2, "07-" + TXTMATRICULA.Text)
        PrintLine(2, "08-" + TXTCERTIFICA.Text)
        PrintLine(2, "09-" + TXTCPFCNPJ.Text)
        PrintLine(2, "10-")
        PrintLine(2, "11-" + ComboBox4.Text)
        PrintLine(2, "12-" + ComboBox5.Text)
        PrintLine(2, "13-" + ComboBox6.Text)
        PrintLine(2, "14-" + ComboBox1.Text)
        PrintLine(2, "15-" + ComboBox3.Text)
        PrintLine(2, "16-")
        PrintLine(2, "17-" + TXTCNS.Text)
        PrintLine(2, "18-" + TXTCINCRA.Text)
        PrintLine(2, "19-" & XSGL)
        PrintLine(2, "20-" & XNPT)
        If XNPT > 0 Then
            For I = 0 To XNPT - 1
                ' Each point becomes one line: "20" plus the point index, then code-prefixed
                ' fields separated by ";" and ended by ";*". Semicolons inside XCONFRONTA become
                ' ":" so they cannot be read as separators.
                Dim XLINHA As String = "20" & I & ";" & "21-" + XVERTICE(I) & ";" & "22-" + XPONTO(I) & ";" & "23-" + XDISTANCIA(I) & ";" & "23A-" + XRAIO(I) & ";" & "23B-" + XCOMP(I) & ";" & "24-" + XAZIMUTE(I) & ";" & "25-" + XCOORDX(I) & ";" & "26-" + XCOORDY(I) & ";" & "27-" + XSITUACAO(I) & ";" & "28-" + XCONFRONTA(I).Replace(";", ":") & ";"
                ' For these XTIPO values, the geographic fields are recomputed from the point's
                ' UTM coordinates. VUTMX and VUTMY are set before the two calculation calls, and
                ' VFATORESCALA, VLA, VLO, VLADEC and VLODEC are then written as codes 29 to 33.
                ' Other types write the values stored per point.
                If XTIPO = 4 Or XTIPO = 5 Or XTIPO = 6 Or XTIPO = 9 Or XTIPO = 31 Or XTIPO = 91 Or XTIPO = 92 Then
                    VUTMX = XCOORDX(I)
                    VUTMY = XCOORDY(I)
                    CONVERTE_UTMGEO()
                    CALCULA_CONVERGENCIA_FATORDEESCALA()
                    If I = 0 Then
                        CALCULA_CONVERGENCIA_FATORDEESCALA()
                        XPONTO1 = XPONTO(I)
                        XLONGIT = VLO
                        XLATITU = VLA
                        XFATORK = VFATORESCALA
                        XCONVER = VCM
                    End If
                    XLINHA = XLINHA & "29-" & VFATORESCALA & ";" & "30-" & VLA & ";" & "31-" & VLO & ";" & "32-" & VLADEC & ";" & "33-" & VLODEC & ";"
                Else
                    XLINHA = XLINHA & "29-" & XFESCALA(I) & ";" & "30-" & XLATITUDE(I) & ";" & "31-" & XLONGITUDE(I) & ";" & "32-" & XLATDEC(I) & ";" & "33-" & XLONDEC(I) & ";"
                End If
                XLINHA = XLINHA & "34-" & XCOORDZ(I) & ";" & "35-" & XSGX(I) & ";" & "36-" & XSGY(I) & ";" & "37-" & XSGZ(I) & ";" & "38-" & ";" & "39-" & ";"
                XLINHA = XLINHA & "40-" & XCOORDTLX(I) & ";" & "41-" & XCOORDTLY(I) & ";" & "42-" & XCOORDTLZ(I) & ";" & "43-" & XDISTUTM(I) & ";" & "44-" & XDISTTL(I) & ";" & "45-" & XAZMUTM(I) & ";" & "46-" & XAZMTL(I) & ";" & "47-" & XMETPOS(I) & ";" & "48-" & XTIPLIM(I) & ";" & "49-" & XCNS(I) & ";" & "50-" & XMATR(I) & ";*"
                PrintLine(2, XLINHA)
            Next I
        End If
        PrintLine(2, "51-" + XPONTO1)
        PrintLine(2, "52-" + XLONGIT)
        PrintLine(2, "53-" + XLATITU)
        PrintLine(2, "54-" + XFATORK)
        PrintLine(2, "55-" + XCONVER)
        PrintLine(2, "56-" + XDATUM)
        ' Val turns the numeric fields into numbers before concatenation, e.g. IDATUM 0 writes
        ' "57-0".
        PrintLine(2, "57-" & Val(IDATUM))
        PrintLine(2, "58-" + XFLAGC)
        PrintLine(2, "59-" + XFLAGV)
        PrintLine(2, "60-")
        PrintLine(2, "61-" & Val(NCDA))
        PrintLine(2, "62-" & Val(NCDD))
        PrintLine(2, "63-" & Val(NCDC))
        PrintLine(2, "64-" & Val(NCDG))
        PrintLine(2, "65-" & Val(NCDS))
        PrintLine(2, "66-")
        PrintLine(2, "67-")
        PrintLine(2, "68-")
        PrintLine(2, "69-")
        PrintLine(2, "70-")
        PrintLine(2, "71-" + TXTRESPONSAVEL.Text)
        PrintLine(2, "72-" + TXTTITULO.Text)
        Select Case ComboBox2.Text
            Case "CRT"
                X73 = ComboBox2.Text + TXTCREA.Text
            Case "CFT"
                X73 = ComboBox2.Text + TXTCREA.Text
            Case "CFTA"
                X73 = ComboBox2.Text + TXTCREA.Text
            Case "CAU"
                X73 = ComboBox2.Text + TXTCREA.Text
            Case "RRT"
                X73 = ComboBox2.Text + TXTCREA.Text
            Case Else
                X73 = TXTCREA.Text
        End Select
        PrintLine(2, "73-" + X73)
        PrintLine(2, "74-" + TXTART.Text)
        PrintLine(2, "75-")
        PrintLine(2, "76-")
        PrintLine(2, "77-")
        PrintLine(2, "78-")
        PrintLine(2, "79-")
        PrintLine(2, "80-")
        PrintLine(2, "81-" + XDATA)
        PrintLine(2, "82-" + XAREAM2)
        PrintLine(2, "83-" + XAREAHA)
        PrintLine(2, "84-" + XPERIMETRO)
        PrintLine(2, "85-" + XAREALOCM2)
        PrintLine(2, "86-" + XAREALOCHA)
        PrintLine(2, "87-" + XPERILOCAL)
        PrintLine(2, "88-")
        PrintLine(2, "89-")
        PrintLine(2, "90-")
        FileClose(2)
        ' The message appears only after every line is written and the file is closed.
        MsgBox(XARQM + " GRAVADADOS COM SUCESSO!")
    End Sub

End Class
