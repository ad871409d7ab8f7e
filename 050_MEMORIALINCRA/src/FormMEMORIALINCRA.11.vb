' Validates the surveying form and writes its data to a text file of tagged lines. VERIFICADADOSX
' checks required fields one at a time and sets XFLAGVERIFICA to False only when every check
' passes. GRAVAR_DADOSXXX writes one line per tag: general data first, then a block of per-vertex
' tags for each of XNPT vertices, then summary, datum, responsible-party and area tags. For some
' XTIPO values the geographic columns are computed from each vertex's UTM coordinates. Otherwise
' they are copied from stored arrays.
Imports BricsCad.Smr
Imports Bricscad.ApplicationServices
Imports Bricscad.EditorInput
Imports Bricscad.Runtime
Imports Newtonsoft.Json
Imports Teigha.Colors
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports Teigha.GraphicsInterface

Partial Public Class FormMEMORIALINCRA
    Inherits System.Windows.Forms.Form

#Region "VARIAVEIS GERAIS DO FORMULARIO PRINCIPAL"
#End Region

    Private Sub GRAVAR_DADOSXXX()
        ' Output mode creates XARQM or overwrites it, so every save rewrites the whole file
        ' through file number 2.
        FileOpen(2, XARQM, OpenMode.Output, OpenAccess.Write)
        ' Each line is a two-digit tag plus a hyphen. Tags with no value, such as 10 and 16, are
        ' still written, so the sequence 00 to 90 stays complete.
        PrintLine(2, "00**")
        PrintLine(2, "01-" & TXTCODIGO.Text)
        PrintLine(2, "02-" & TXTIMOVEL.Text)
        PrintLine(2, "03-" & TXTPROPRIETARIO.Text)
        PrintLine(2, "04-" & TXTMUNICIPIO.Text)
        PrintLine(2, "05-" & TXTESTADO.Text)
        PrintLine(2, "06-" & TXTCOMARCA.Text)
        PrintLine(2, "07-" & TXTMATRICULA.Text)
        PrintLine(2, "08-" & TXTCERTIFICA.Text)
        PrintLine(2, "09-" & TXTCPFCNPJ.Text)
        PrintLine(2, "10-")
        PrintLine(2, "11-" & ComboBox4.Text)
        PrintLine(2, "12-" & ComboBox5.Text)
        PrintLine(2, "13-" & ComboBox6.Text)
        PrintLine(2, "14-" & ComboBox1.Text)
        PrintLine(2, "15-" & ComboBox3.Text)
        PrintLine(2, "16-")
        PrintLine(2, "17-" & TXTCNS.Text)
        PrintLine(2, "18-" & TXTCINCRA.Text)
        PrintLine(2, "19-" & XSGL)
        PrintLine(2, "20-" & XNPT)
        ' Tags 21 to 50 repeat once per vertex in index order. When XNPT is 0, no vertex block is
        ' written.
        If XNPT > 0 Then
            For I = 0 To XNPT - 1
                PrintLine(2, "21-" & XVERTICE(I))
                PrintLine(2, "22-" & XPONTO(I))
                ' The distance is padded to 17 characters before the radius is appended. With the
                ' "23-" prefix, the radius therefore always starts at the 21st character, for
                ' example "23-" + "152.30" + 11 spaces + radius.
                PrintLine(2, "23-" & XDISTANCIA(I).PadRight(17, " ") & XRAIO(I))
                PrintLine(2, "24-" & XAZIMUTE(I))
                PrintLine(2, "25-" & XCOORDX(I))
                PrintLine(2, "26-" & XCOORDY(I))
                PrintLine(2, "27-" & XSITUACAO(I))
                PrintLine(2, "28-" & XCONFRONTA(I))
                ' For these XTIPO codes, the vertex's UTM X/Y are loaded into VUTMX/VUTMY before
                ' the two calls. Tags 29 to 33 are then taken from VFATORESCALA, VLA, VLO, VLADEC
                ' and VLODEC rather than from the per-vertex arrays.
                If XTIPO = 4 Or XTIPO = 5 Or XTIPO = 6 Or XTIPO = 9 _
                    Or XTIPO = 31 Or XTIPO = 91 Or XTIPO = 92 Then
                    VUTMX = XCOORDX(I)
                    VUTMY = XCOORDY(I)
                    CONVERTE_UTMGEO()
                    CALCULA_CONVERGENCIA_FATORDEESCALA()
                    ' The first vertex's point name, longitude, latitude, scale factor and VCM are
                    ' kept and later written as tags 51 to 55. This happens only on this branch.
                    If I = 0 Then
                        CALCULA_CONVERGENCIA_FATORDEESCALA()
                        XPONTO1 = XPONTO(I)
                        XLONGIT = VLO
                        XLATITU = VLA
                        XFATORK = VFATORESCALA
                        XCONVER = VCM
                    End If
                    PrintLine(2, "29-" & VFATORESCALA)
                    PrintLine(2, "30-" & VLA)
                    PrintLine(2, "31-" & VLO)
                    PrintLine(2, "32-" & VLADEC)
                    PrintLine(2, "33-" & VLODEC)
                Else
                    PrintLine(2, "29-" & XFESCALA(I))
                    PrintLine(2, "30-" & XLATITUDE(I))
                    PrintLine(2, "31-" & XLONGITUDE(I))
                    PrintLine(2, "32-" & XLATDEC(I))
                    PrintLine(2, "33-" & XLONDEC(I))
                End If
                PrintLine(2, "34-" & XCOORDZ(I))
                PrintLine(2, "35-" & XSGX(I))
                PrintLine(2, "36-" & XSGY(I))
                PrintLine(2, "37-" & XSGZ(I))
                PrintLine(2, "38-")
                PrintLine(2, "39-")
                PrintLine(2, "40-" & XCOORDTLX(I))
                PrintLine(2, "41-" & XCOORDTLY(I))
                PrintLine(2, "42-" & XCOORDTLZ(I))
                PrintLine(2, "43-" & XDISTUTM(I))
                PrintLine(2, "44-" & XDISTTL(I))
                PrintLine(2, "45-" & XAZMUTM(I))
                PrintLine(2, "46-" & XAZMTL(I))
                PrintLine(2, "47-" & XMETPOS(I))
                PrintLine(2, "48-" & XTIPLIM(I))
                PrintLine(2, "49-" & XCNS(I))
                PrintLine(2, "50-" & XMATR(I))
            Next
        End If
        ' Tags 51 to 55 hold the first-vertex reference values. If the computing branch did not
        ' run in this call, they keep whatever values these variables already held.
        PrintLine(2, "51-" & XPONTO1)
        PrintLine(2, "52-" & XLONGIT)
        PrintLine(2, "53-" & XLATITU)
        PrintLine(2, "54-" & XFATORK)
        PrintLine(2, "55-" & XCONVER)
        PrintLine(2, "56-" & XDATUM)
        ' Val writes the leading numeric part of the value. For example, "3" gives 3 and text that
        ' does not start with a digit gives 0.
        PrintLine(2, "57-" & Val(IDATUM))
        PrintLine(2, "58-" & XFLAGC)
        PrintLine(2, "59-" & XFLAGV)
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
        PrintLine(2, "71-" & TXTRESPONSAVEL.Text)
        PrintLine(2, "72-" & TXTTITULO.Text)
        PrintLine(2, "73-" & X73)
        PrintLine(2, "74-" & TXTART.Text)
        PrintLine(2, "75-")
        PrintLine(2, "76-")
        PrintLine(2, "77-")
        PrintLine(2, "78-")
        PrintLine(2, "79-")
        PrintLine(2, "80-")
        PrintLine(2, "81-" & XDATA)
        PrintLine(2, "82-" & XAREAM2)
        PrintLine(2, "83-" & XAREAHA)
        PrintLine(2, "84-" & XPERIMETRO)
        PrintLine(2, "85-" & XAREALOCM2)
        PrintLine(2, "86-" & XAREALOCHA)
        PrintLine(2, "87-" & XPERILOCAL)
        PrintLine(2, "88-")
        PrintLine(2, "89-")
        PrintLine(2, "90-")
        ' The file is closed before the confirmation message appears, so the message shows only
        ' after every line has been written.
        FileClose(2)
        MsgBox(XARQM & " GRAVADADOS COM SUCESSO!")
    End Sub
    ''' <summary>
    ''' Checks run in a fixed order and stop at the first empty field. That field gets the focus and
    ''' its message is shown. The hemisphere (ComboBox3) is checked before the scale (ComboBox5).
    ''' TXTCODIGO, TXTCERTIFICA, TXTCPFCNPJ and ComboBox1 are not checked.
    ''' </summary>
    Private Sub VERIFICADADOSX()
        If TXTIMOVEL.Text = "" Then
            TXTIMOVEL.Focus()
            MsgBox("*** Informe o Imovel. ***")
            Exit Sub
        End If
        If TXTPROPRIETARIO.Text = "" Then
            TXTPROPRIETARIO.Focus()
            MsgBox("*** Informe o Proprietario. ***")
            Exit Sub
        End If
        If TXTMUNICIPIO.Text = "" Then
            TXTMUNICIPIO.Focus()
            MsgBox("*** Informe o Municipio. ***")
            Exit Sub
        End If
        If TXTESTADO.Text = "" Then
            TXTESTADO.Focus()
            MsgBox("*** Informe o Estado. ***")
            Exit Sub
        End If
        If TXTCOMARCA.Text = "" Then
            TXTCOMARCA.Focus()
            MsgBox("*** Informe a Gleba. ***")
            Exit Sub
        End If
        If TXTMATRICULA.Text = "" Then
            TXTMATRICULA.Focus()
            MsgBox("*** Informe a Matricula. ***")
            Exit Sub
        End If
        If ComboBox4.Text = "" Then
            ComboBox4.Focus()
            MsgBox("*** Selecione um MERIDIANO. ***")
            Exit Sub
        End If
        If ComboBox3.Text = "" Then
            ComboBox3.Focus()
            MsgBox("*** Selecione um HEMISFERIO. ***")
            Exit Sub
        End If
        If ComboBox5.Text = "" Then
            ComboBox5.Focus()
            MsgBox("*** Selecione uma ESCALA. ***")
            Exit Sub
        End If
        If ComboBox6.Text = "" Then
            ComboBox6.Focus()
            MsgBox("*** Selecione um FORMATO. ***")
            Exit Sub
        End If
        ' ComboBox7 is required here, but GRAVAR_DADOSXXX writes XDATUM as tag 56, not this
        ' combo's text.
        If ComboBox7.Text = "" Then
            ComboBox7.Focus()
            MsgBox("*** Selecione um DATUM. ***")
            Exit Sub
        End If
        ' This is the only assignment to XFLAGVERIFICA here. A failed check leaves the flag with
        ' its previous value.
        XFLAGVERIFICA = False
    End Sub
End Class
