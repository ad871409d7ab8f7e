' Adapts the memorial data-entry form to the template chosen in ComboBox10. One event handler
' derives a short template key from the combo text and resets a few controls. A Select Case branch
' then relabels, shows, hides, resizes, moves and enables the input boxes, and presets the
' decimal-place combos. Along the way it writes variables declared outside this method (IDATUM,
' XDATUM and the NCDD, NCDC, NCDG and NCDA counters) and reads combo values from the XLDATUM and
' XLNCD lookups. Option Compare Text makes the Select Case key matching and the empty-text tests
' here ignore letter case.
Option Compare Text

Imports System.Linq
Imports System.Math

Partial Public Class FormMEMORIALGERAL
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reconfigures the input fields for the template picked in ComboBox10. Each branch sets
    ''' only the properties it names. Any caption, visibility, width, location or enabled state
    ''' that the matching branch does not touch keeps whatever an earlier selection left. So the
    ''' screen after a switch depends on the order in which templates were picked. Only TXT11,
    ''' LBL11, CMDGERARMEMORIALRTF.Enabled and the two DOC button captions are reset on every call.
    ''' </summary>
    Private Sub ComboBox10_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox10.SelectedIndexChanged
        ' TEMPLATE first holds the raw combo text so the "MODELO-USU" test can look at the whole
        ' entry. It is then replaced by the trimmed key that the Select Case matches on.
        Dim TEMPLATE As String
        TEMPLATE = ComboBox10.Text
        ' The old-template check runs on the full, untrimmed text after upper-casing it, so
        ' "(antigo)" anywhere in the entry, in any letter case, disables the RTF button. Any other
        ' selection enables it again.
        CMDGERARMEMORIALRTF.Enabled = Not ComboBox10.Text.ToUpper.Contains("(ANTIGO)")
        ' String.Contains is an ordinal .NET call, so Option Compare Text does not relax it the
        ' way it relaxes the Select Case below. Only the upper-case "MODELO-USU" takes the
        ' 15-character path.
        If TEMPLATE.Contains("MODELO-USU") Then
            ' User templates keep their first 15 characters and are trimmed. Every Case label
            ' below has at most 12 characters, so a key that is still longer than 12 after
            ' trimming matches none of them and runs Case Else.
            TEMPLATE = Trim(Mid(ComboBox10.Text, 1, 15))
        Else
            ' Example: an entry of "SIMPLES-DF", two spaces and a description gives the first 12
            ' characters "SIMPLES-DF  ", and Trim leaves "SIMPLES-DF". "GERAL-TM-POA" and
            ' "CARTORIO-BA1" use all 12 characters, so longer names are compared only by their
            ' first 12. Mid returns the whole string when it is shorter than the count, so a short
            ' or empty entry gives a short or empty key and does not fail.
            TEMPLATE = Trim(Mid(ComboBox10.Text, 1, 12))
        End If

        ' TXT11 and its label start hidden on every call, and only the SIMPLES-DF branch shows
        ' them. They therefore never carry over from an earlier selection.
        TXT11.Visible = False
        LBL11.Visible = False
        ' TXT06 is enabled and back at its designer place on every call: the datum templates
        ' disable it, and SIMPLES-MG and CARTORIO-RN move it.
        TXT06.Enabled = True
        TXT06.Location = New System.Drawing.Point(298, 102)
        LBL06.Location = New System.Drawing.Point(300, 88)

        ' Both DOC button captions are rewritten on each call. vbCrLf splits the first caption
        ' over two lines.
        CMDGERARMEMORIALDOC.Text = "MEMORIAL -DOC" & vbCrLf & "MSOoffice"
        CMDEDITDOC.Text = "Editar Cabeçalho e Rodapé .DOC - MSOffice"

        ' Under Option Compare Text the labels match regardless of letter case, and the first
        ' matching label wins. A key that matches none, an empty key included, runs Case Else.
        Select Case TEMPLATE
            Case "*OUTROS*"
                ' This template only shows a modal message. Once the message is closed, the layout
                ' is whatever the resets above and earlier selections left.
                MsgBox("Envie o seu MODELO para ser incluido!")
            Case "SIMPLES-DF"
                ' SIMPLES-DF undoes the hiding done at the top of the handler and changes nothing
                ' else.
                TXT11.Visible = True
                LBL11.Visible = True
            Case "GERAL-TM-POA"
                ' This branch only presets three combos. Every label, box and the limits controls
                ' stay as they were.
                ComboBox7.Text = "TM-POA"
                ComboBox4.Text = "51"
                ComboBox3.Text = "S"
            Case "SIMPLES-SP1"
                ' Datum templates relabel TXT06, narrow it to 70 and lock it, then fill it from
                ' XLDATUM. Whatever the user had typed in TXT06 is overwritten.
                LBL06.Text = "Datum"
                TXT06.Width = 70
                TXT06.Enabled = False ' se o datum é fixo, atribui aqui
                ' Every datum branch here uses index 3, so XDATUM and TXT06 hold the same XLDATUM
                ' entry whichever of those templates is picked.
                IDATUM = 3
                XDATUM = XLDATUM(IDATUM)
                TXT06.Text = XDATUM

                ' The default 45 goes in only when TXT10 is empty, so a value the user typed
                ' survives switching between templates.
                If TXT10.Text = "" Then
                    TXT10.Text = "45"
                End If

                ' TXT10 sits at x 380, just right of the 70-wide datum box that starts at x 298
                ' and ends at 368. TXT09 is placed after it at x 430.
                LBL10.Visible = True
                TXT10.Visible = True
                TXT10.Enabled = True
                TXT10.Location = New System.Drawing.Point(380, 102)
                LBL10.Location = New System.Drawing.Point(380, 85)

                ' Other templates give TXT09 widths from 60 to 200 and other positions, so this
                ' branch sets both its width and its location.
                LBL09.Text = "Extensão"
                LBL09.Visible = True
                TXT09.Visible = True
                LBL09.Width = 60
                TXT09.Width = 60
                TXT09.Location = New System.Drawing.Point(430, 102)
                LBL09.Location = New System.Drawing.Point(430, 85)

                LBL02.Text = "Denominação"
                TXT02.Width = 400

                LBL07.Text = "Comarca"

                ' Boxes 15 to 18 are hidden here. Only DNIT shows all four, while CARTORIO-RN,
                ' CARTORIO-PI, CARTORIO-SC and Case Else show TXT15 alone.
                LBL15.Visible = False
                TXT15.Visible = False
                LBL16.Visible = False
                TXT16.Visible = False
                LBL17.Visible = False
                TXT17.Visible = False
                LBL18.Visible = False
                TXT18.Visible = False

                ' SIMPLES-SP1 differs from DER-PR only in locking the limits controls and their
                ' labels and in also setting NCDG. Otherwise the two branches run the same steps.
                CMDSELECIONARLIMITES.Enabled = False
                TXT81.Enabled = False
                TXT82.Enabled = False
                TXT83.Enabled = False
                TXT84.Enabled = False
                ' Among all the branches here, only SIMPLES-SP1, CARTORIO-BA2 and CARTORIO-MG
                ' change the Enabled state of LBL81 to LBL84, and each of them sets it to False.
                LBL81.Enabled = False
                LBL82.Enabled = False
                LBL83.Enabled = False
                LBL84.Enabled = False

                ' Each counter is stored first and its combo is then given the XLNCD entry for
                ' that value, so counter and combo text agree after the branch. SIMPLES-SP1 is the
                ' only branch that sets NCDG and ComboBox14.
                NCDD = 4
                NCDC = 4
                NCDG = 0
                ComboBox8.Text = XLNCDD(NCDD)
                ComboBox9.Text = XLNCDC(NCDC)
                ComboBox14.Text = XLNCDG(NCDG)
            Case "DER-PR"
                LBL06.Text = "Datum"
                TXT06.Width = 70
                TXT06.Enabled = False ' se o datum é fixo, atribui aqui
                IDATUM = 3
                XDATUM = XLDATUM(IDATUM)
                TXT06.Text = XDATUM

                If TXT10.Text = "" Then
                    TXT10.Text = "45"
                End If

                LBL10.Visible = True
                TXT10.Visible = True
                TXT10.Enabled = True
                TXT10.Location = New System.Drawing.Point(380, 102)
                LBL10.Location = New System.Drawing.Point(380, 85)

                LBL09.Text = "Extensão"
                LBL09.Visible = True
                TXT09.Visible = True
                LBL09.Width = 60
                TXT09.Width = 60
                TXT09.Location = New System.Drawing.Point(430, 102)
                LBL09.Location = New System.Drawing.Point(430, 85)

                LBL02.Text = "Denominação"
                TXT02.Width = 400

                LBL07.Text = "Comarca"

                LBL15.Visible = False
                TXT15.Visible = False
                LBL16.Visible = False
                TXT16.Visible = False
                LBL17.Visible = False
                TXT17.Visible = False
                LBL18.Visible = False
                TXT18.Visible = False

                CMDSELECIONARLIMITES.Enabled = True
                TXT81.Enabled = True
                TXT82.Enabled = True
                TXT83.Enabled = True
                TXT84.Enabled = True

                NCDD = 4
                NCDC = 4
                ComboBox8.Text = XLNCDD(NCDD)
                ComboBox9.Text = XLNCDC(NCDC)
            Case "CARTORIO-CE"
                LBL06.Text = "Datum"
                TXT06.Width = 70
                TXT06.Enabled = False ' se o datum é fixo, atribui aqui
                IDATUM = 3
                XDATUM = XLDATUM(IDATUM)
                TXT06.Text = XDATUM

                ' CARTORIO-CE and CARTORIO-MA run the same steps. Unlike DER-PR they neither seed
                ' TXT10 with 45 nor set LBL10's visibility, so LBL10 shows or hides as the
                ' previous template left it.
                TXT10.Visible = True
                TXT10.Enabled = True
                TXT10.Location = New System.Drawing.Point(380, 102)
                LBL10.Location = New System.Drawing.Point(380, 85)

                LBL09.Text = "Extensão"
                LBL09.Visible = True
                TXT09.Visible = True
                LBL09.Width = 60
                TXT09.Width = 60
                TXT09.Location = New System.Drawing.Point(430, 102)
                LBL09.Location = New System.Drawing.Point(430, 85)

                LBL02.Text = "Denominação"
                TXT02.Width = 400

                LBL07.Text = "Comarca"

                LBL15.Visible = False
                TXT15.Visible = False
                LBL16.Visible = False
                TXT16.Visible = False
                LBL17.Visible = False
                TXT17.Visible = False
                LBL18.Visible = False
                TXT18.Visible = False

                CMDSELECIONARLIMITES.Enabled = True
                TXT81.Enabled = True
                TXT82.Enabled = True
                TXT83.Enabled = True
                TXT84.Enabled = True


                NCDD = 4
                NCDC = 4
                ComboBox8.Text = XLNCDD(NCDD)
                ComboBox9.Text = XLNCDC(NCDC)
            Case "CARTORIO-MA"
                LBL06.Text = "Datum"
                TXT06.Width = 70
                TXT06.Enabled = False ' se o datum é fixo, atribui aqui
                IDATUM = 3
                XDATUM = XLDATUM(IDATUM)
                TXT06.Text = XDATUM

                TXT10.Visible = True
                TXT10.Enabled = True
                TXT10.Location = New System.Drawing.Point(380, 102)
                LBL10.Location = New System.Drawing.Point(380, 85)

                LBL09.Text = "Extensão"
                LBL09.Visible = True
                TXT09.Visible = True
                LBL09.Width = 60
                TXT09.Width = 60
                TXT09.Location = New System.Drawing.Point(430, 102)
                LBL09.Location = New System.Drawing.Point(430, 85)

                LBL02.Text = "Denominação"
                TXT02.Width = 400

                LBL07.Text = "Comarca"

                LBL15.Visible = False
                TXT15.Visible = False
                LBL16.Visible = False
                TXT16.Visible = False
                LBL17.Visible = False
                TXT17.Visible = False
                LBL18.Visible = False
                TXT18.Visible = False

                CMDSELECIONARLIMITES.Enabled = True
                TXT81.Enabled = True
                TXT82.Enabled = True
                TXT83.Enabled = True
                TXT84.Enabled = True

                NCDD = 4
                NCDC = 4
                ComboBox8.Text = XLNCDD(NCDD)
                ComboBox9.Text = XLNCDC(NCDC)
            Case "CARTORIO-PA"
                ' CARTORIO-PA reuses TXT06 under the "Matricula" caption. The reset above leaves
                ' it enabled, but its width and text, possibly a datum written by an earlier
                ' branch, are kept.
                LBL06.Text = "Matricula"
                LBL07.Text = "Comarca"

                LBL09.Text = "Endereço"
                ' TXT09 is widened to 200 but not moved, so it stays wherever the previous
                ' template placed it.
                TXT09.Width = 200

                LBL10.Visible = False
                TXT10.Visible = False
                LBL15.Visible = False
                TXT15.Visible = False
                LBL16.Visible = False
                TXT16.Visible = False
                LBL17.Visible = False
                TXT17.Visible = False
                LBL18.Visible = False
                TXT18.Visible = False

                CMDSELECIONARLIMITES.Enabled = True
                TXT81.Enabled = True
                TXT82.Enabled = True
                TXT83.Enabled = True
                TXT84.Enabled = True
                ' NCDD and NCDC are 3 here, against 4 in the datum templates and 2 in
                ' CARTORIO-BA1, CARTORIO-MG, CARTORIO-PI and CARTORIO-SC.
                NCDD = 3
                NCDC = 3
                ComboBox8.Text = XLNCDD(NCDD)
                ComboBox9.Text = XLNCDC(NCDC)
            Case "LT-COELBA"
                LBL06.Text = "Datum"
                TXT06.Width = 70
                TXT06.Enabled = False ' se o datum é fixo, atribui aqui
                IDATUM = 3
                XDATUM = XLDATUM(IDATUM)
                TXT06.Text = XDATUM

                LBL10.Visible = True
                TXT10.Visible = True
                TXT10.Enabled = True
                TXT10.Location = New System.Drawing.Point(380, 102)
                LBL10.Location = New System.Drawing.Point(380, 85)

                LBL09.Text = "Extensão"
                LBL09.Visible = True
                TXT09.Visible = True
                LBL09.Width = 60
                TXT09.Width = 60
                TXT09.Location = New System.Drawing.Point(430, 102)
                LBL09.Location = New System.Drawing.Point(430, 85)

                LBL02.Text = "Denominação"
                TXT02.Width = 400

                ' LT-COELBA matches DER-PR except that LBL07 becomes "Data Medição" and TXT10 gets
                ' no default value.
                LBL07.Text = "Data Medição"

                LBL15.Visible = False
                TXT15.Visible = False
                LBL16.Visible = False
                TXT16.Visible = False
                LBL17.Visible = False
                TXT17.Visible = False
                LBL18.Visible = False
                TXT18.Visible = False

                CMDSELECIONARLIMITES.Enabled = True
                TXT81.Enabled = True
                TXT82.Enabled = True
                TXT83.Enabled = True
                TXT84.Enabled = True

                NCDD = 4
                NCDC = 4
                ComboBox8.Text = XLNCDD(NCDD)
                ComboBox9.Text = XLNCDC(NCDC)
            Case "CARTORIO-RN"
                ' CARTORIO-RN builds its own top layout: TXT02 and TXT03 at width 280, TXT04 at x
                ' 300 with width 120, TXT05 at x 437 with width 43, and TXT06 moved to x 10 as an
                ' address box. The reset at the top of the next call undoes the TXT06 and LBL06
                ' moves. TXT04, TXT05 and their labels are positioned only in this branch and keep
                ' these places afterwards.
                LBL02.Visible = True
                TXT02.Visible = True
                TXT02.Width = 280

                LBL03.Visible = True
                TXT03.Visible = True
                TXT03.Width = 280
                LBL04.Visible = True
                LBL04.Location = New System.Drawing.Point(300, 88)

                TXT04.Visible = True
                TXT04.Location = New System.Drawing.Point(300, 102)
                TXT04.Width = 120

                LBL05.Visible = True
                LBL05.Text = "UF"
                LBL05.Location = New System.Drawing.Point(437, 88)

                TXT05.Visible = True
                TXT05.Location = New System.Drawing.Point(437, 102)
                TXT05.Width = 43

                LBL06.Visible = True
                LBL06.Location = New System.Drawing.Point(10, 88)
                LBL06.Text = "Endereço"

                TXT06.Visible = True
                TXT06.Location = New System.Drawing.Point(10, 102)
                TXT06.Width = 280

                LBL07.Visible = False
                TXT07.Visible = False

                LBL08.Visible = True
                TXT08.Visible = True


                LBL09.Visible = False
                TXT09.Visible = False
                LBL10.Visible = False
                TXT10.Visible = False

                ' TXT15 and LBL15 go to x 298 in the top rows. CARTORIO-PI, CARTORIO-SC and Case
                ' Else use the same spot with their own captions.
                LBL15.Visible = True
                LBL15.Location = New System.Drawing.Point(298, 8)
                LBL15.Text = "Localização"
                TXT15.Visible = True
                TXT15.Location = New System.Drawing.Point(298, 25)
                TXT15.Width = 183

                LBL16.Visible = False
                TXT16.Visible = False
                LBL17.Visible = False
                TXT17.Visible = False
                LBL18.Visible = False
                TXT18.Visible = False

                ' CARTORIO-RN sets neither NCDD nor NCDC, so the decimal combos keep the previous
                ' template's values.
                CMDSELECIONARLIMITES.Enabled = True
                TXT81.Enabled = True
                TXT82.Enabled = True
                TXT83.Enabled = True
                TXT84.Enabled = True

            Case "CARTORIO-PI"
                ' CARTORIO-PI and CARTORIO-SC run the same steps apart from LBL07's caption. They
                ' make boxes 02 to 09 visible again after templates that hid some of them.
                LBL02.Visible = True
                TXT02.Visible = True
                TXT02.Width = 280

                LBL03.Visible = True
                LBL03.Text = "Adquirinte"
                TXT03.Visible = True

                LBL04.Visible = True
                TXT04.Visible = True
                LBL05.Visible = True
                TXT05.Visible = True
                LBL06.Visible = True
                TXT06.Visible = True
                LBL07.Visible = True
                LBL07.Text = "Registro"
                TXT07.Visible = True
                LBL08.Visible = True
                LBL08.Text = "Endereço"
                TXT08.Visible = True
                LBL09.Visible = True
                LBL09.Text = "Bairro"
                TXT09.Visible = True
                TXT09.Width = 89
                LBL10.Visible = False
                TXT10.Visible = False
                LBL15.Visible = True
                LBL15.Text = "Proprietário"
                LBL15.Location = New System.Drawing.Point(298, 8)
                TXT15.Visible = True
                TXT15.Width = 183
                TXT15.Location = New System.Drawing.Point(298, 25)
                LBL16.Visible = False
                TXT16.Visible = False
                LBL17.Visible = False
                TXT17.Visible = False
                LBL18.Visible = False
                TXT18.Visible = False

                CMDSELECIONARLIMITES.Enabled = True
                TXT81.Enabled = True
                TXT82.Enabled = True
                TXT83.Enabled = True
                TXT84.Enabled = True

                ' NCDA stays 0 while ComboBox11 gets XLNCDA(NCDA + 1), that is XLNCDA(1).
                ' ComboBox8 and ComboBox9 use their counters unchanged.
                NCDA = 0
                NCDD = 2
                NCDC = 3
                ComboBox11.Text = XLNCDA(NCDA + 1)
                ComboBox8.Text = XLNCDD(NCDD)
                ComboBox9.Text = XLNCDC(NCDC)

            Case "CARTORIO-SC"
                LBL02.Visible = True
                TXT02.Visible = True
                TXT02.Width = 280

                LBL03.Visible = True
                LBL03.Text = "Adquirinte"
                TXT03.Visible = True

                LBL04.Visible = True
                TXT04.Visible = True
                LBL05.Visible = True
                TXT05.Visible = True
                LBL06.Visible = True
                TXT06.Visible = True
                LBL07.Visible = True
                LBL07.Text = "Matricula"
                TXT07.Visible = True
                LBL08.Visible = True
                LBL08.Text = "Endereço"
                TXT08.Visible = True
                LBL09.Visible = True
                LBL09.Text = "Bairro"
                TXT09.Visible = True
                TXT09.Width = 89
                LBL10.Visible = False
                TXT10.Visible = False
                LBL15.Visible = True
                LBL15.Text = "Proprietário"

                LBL15.Location = New System.Drawing.Point(298, 8)

                TXT15.Visible = True
                TXT15.Width = 183
                TXT15.Location = New System.Drawing.Point(298, 25)

                LBL16.Visible = False
                TXT16.Visible = False
                LBL17.Visible = False
                TXT17.Visible = False
                LBL18.Visible = False
                TXT18.Visible = False

                CMDSELECIONARLIMITES.Enabled = True
                TXT81.Enabled = True
                TXT82.Enabled = True
                TXT83.Enabled = True
                TXT84.Enabled = True

                NCDA = 0
                NCDD = 2
                NCDC = 3
                ComboBox11.Text = XLNCDA(NCDA + 1)
                ComboBox8.Text = XLNCDD(NCDD)
                ComboBox9.Text = XLNCDC(NCDC)
            Case "CARTORIO-RO"
                LBL06.Text = "Datum"
                TXT06.Width = 70
                TXT06.Enabled = False ' se o datum é fixo, atribui aqui
                IDATUM = 3
                XDATUM = XLDATUM(IDATUM)
                TXT06.Text = XDATUM

                ' CARTORIO-RO and SIMPLES-RO share these steps. TXT08 and TXT09 sit side by side
                ' at y 72, x 298 and x 392, each 80 wide, above TXT10 at x 380, y 102.
                LBL08.Text = "LOTE"
                LBL08.Visible = True
                TXT08.Visible = True
                TXT08.Location = New System.Drawing.Point(298, 72)

                LBL08.Width = 80
                TXT08.Width = 80
                LBL08.Location = New System.Drawing.Point(298, 56)
                LBL09.Text = "GLEBA"
                LBL09.Visible = True
                TXT09.Visible = True
                LBL09.Width = 80
                TXT09.Width = 80
                TXT09.Location = New System.Drawing.Point(392, 72)
                LBL09.Location = New System.Drawing.Point(392, 56)
                ' LBL10 gets the "MC" caption only in CARTORIO-RO, SIMPLES-RO, CARTORIO-BA1,
                ' CARTORIO-MG and SIMPLES-MG. DER-PR, SIMPLES-SP1, LT-COELBA, CARTORIO-CE and
                ' CARTORIO-MA show TXT10 but leave its caption as last set.
                LBL10.Text = "MC"
                If TXT10.Text = "" Then
                    TXT10.Text = "45"
                End If

                LBL10.Visible = True
                TXT10.Visible = True
                TXT10.Enabled = True
                TXT10.Location = New System.Drawing.Point(380, 102)
                LBL10.Location = New System.Drawing.Point(380, 85)

                LBL03.Text = "Projeto"
                LBL07.Text = "Data Medição"
                LBL15.Visible = False
                TXT15.Visible = False
                LBL16.Visible = False
                TXT16.Visible = False
                LBL17.Visible = False
                TXT17.Visible = False
                LBL18.Visible = False
                TXT18.Visible = False

                CMDSELECIONARLIMITES.Enabled = True
                TXT81.Enabled = True
                TXT82.Enabled = True
                TXT83.Enabled = True
                TXT84.Enabled = True

                NCDD = 4
                NCDC = 4
                ComboBox8.Text = XLNCDD(NCDD)
                ComboBox9.Text = XLNCDC(NCDC)
            Case "SIMPLES-RO"
                LBL06.Text = "Datum"
                TXT06.Width = 70
                TXT06.Enabled = False ' se o datum é fixo, atribui aqui
                IDATUM = 3
                XDATUM = XLDATUM(IDATUM)
                TXT06.Text = XDATUM

                LBL08.Text = "LOTE"
                LBL08.Visible = True
                TXT08.Visible = True
                TXT08.Location = New System.Drawing.Point(298, 72)

                LBL08.Width = 80
                TXT08.Width = 80
                LBL08.Location = New System.Drawing.Point(298, 56)

                LBL09.Text = "GLEBA"
                LBL09.Visible = True
                TXT09.Visible = True
                LBL09.Width = 80
                TXT09.Width = 80
                TXT09.Location = New System.Drawing.Point(392, 72)
                LBL09.Location = New System.Drawing.Point(392, 56)

                LBL10.Text = "MC"
                If TXT10.Text = "" Then
                    TXT10.Text = "45"
                End If

                LBL10.Visible = True
                TXT10.Visible = True
                TXT10.Enabled = True
                TXT10.Location = New System.Drawing.Point(380, 102)
                LBL10.Location = New System.Drawing.Point(380, 85)

                LBL03.Text = "Projeto"
                LBL07.Text = "Data Medição"
                LBL15.Visible = False
                TXT15.Visible = False
                LBL16.Visible = False
                TXT16.Visible = False
                LBL17.Visible = False
                TXT17.Visible = False
                LBL18.Visible = False
                TXT18.Visible = False

                CMDSELECIONARLIMITES.Enabled = True
                TXT81.Enabled = True
                TXT82.Enabled = True
                TXT83.Enabled = True
                TXT84.Enabled = True

                NCDD = 4
                NCDC = 4
                ComboBox8.Text = XLNCDD(NCDD)
                ComboBox9.Text = XLNCDC(NCDC)

            Case "SIMPLES-AM1"

                ' SIMPLES-AM1 gives TXT02 width 470, the widest set anywhere here. TXT06 and TXT07
                ' become plain, enabled boxes whose widths stay as before.
                LBL02.Text = "Imovel"
                TXT02.Width = 470

                LBL03.Text = "Interessado"
                TXT03.Width = 280

                LBL08.Text = "Localização"
                TXT08.Width = 183

                LBL06.Text = "Processo"

                LBL06.Visible = True
                TXT06.Visible = True
                LBL07.Text = "ART"
                LBL07.Visible = True
                TXT07.Visible = True
                LBL09.Visible = False
                TXT09.Visible = False
                LBL10.Visible = False
                TXT10.Visible = False
                LBL15.Visible = False
                TXT15.Visible = False
                LBL16.Visible = False
                TXT16.Visible = False
                LBL17.Visible = False
                TXT17.Visible = False
                LBL18.Visible = False
                TXT18.Visible = False
                CMDSELECIONARLIMITES.Enabled = True
                ' The LBL82 and LBL83 captions are set only by the two SIMPLES-AM branches, in
                ' swapped order. Any template chosen afterwards keeps them.
                LBL82.Text = "SUL"
                LBL83.Text = "LESTE"
                TXT81.Enabled = True
                TXT82.Enabled = True
                TXT83.Enabled = True
                TXT84.Enabled = True

                NCDD = 4
                NCDC = 4
                ComboBox8.Text = XLNCDD(NCDD)
                ComboBox9.Text = XLNCDC(NCDC)
            Case "SIMPLES-AM2"

                ' SIMPLES-AM2 is the only branch that hides TXT02 and TXT05. Only CARTORIO-RN,
                ' CARTORIO-PI and CARTORIO-SC make them visible again.
                LBL02.Visible = False
                TXT02.Visible = False 'Imovel  

                LBL03.Text = "Interessado"
                TXT03.Width = 280

                LBL04.Text = "Bairro"

                LBL05.Visible = False
                TXT05.Visible = False
                LBL06.Text = "Processo"

                LBL06.Visible = True
                TXT06.Visible = True
                ' Unlike SIMPLES-AM1, this branch also sets TXT06's width, to 182.
                TXT06.Width = 182

                LBL07.Visible = False
                TXT07.Visible = False
                LBL08.Text = "Localização"
                TXT08.Width = 183
                LBL09.Visible = False
                TXT09.Visible = False
                LBL10.Visible = False
                TXT10.Visible = False
                LBL15.Visible = False
                TXT15.Visible = False
                LBL16.Visible = False
                TXT16.Visible = False
                LBL17.Visible = False
                TXT17.Visible = False
                LBL18.Visible = False
                TXT18.Visible = False
                CMDSELECIONARLIMITES.Enabled = True
                LBL82.Text = "LESTE"
                LBL83.Text = "SUL"
                TXT81.Enabled = True
                TXT82.Enabled = True
                TXT83.Enabled = True
                TXT84.Enabled = True

                NCDD = 4
                NCDC = 4
                ComboBox8.Text = XLNCDD(NCDD)
                ComboBox9.Text = XLNCDC(NCDC)
            Case "CARTORIO-BA1"
                LBL02.Text = "Imovel"
                TXT02.Width = 400
                LBL03.Text = "Proprietário(a)"
                LBL06.Text = "Datum"
                TXT06.Width = 70
                TXT06.Enabled = False 'SE O DATUM É FIXO, ATRIBUI AQUI
                IDATUM = 3
                XDATUM = XLDATUM(IDATUM)
                TXT06.Text = XDATUM

                ' With TXT09 hidden, TXT10 at x 380 follows directly after the 70-wide datum box.
                LBL09.Visible = False
                TXT09.Visible = False

                LBL10.Text = "MC"
                If TXT10.Text = "" Then
                    TXT10.Text = "45"
                End If
                LBL10.Visible = True
                TXT10.Visible = True
                TXT10.Enabled = True
                TXT10.Location = New System.Drawing.Point(380, 102)
                LBL10.Location = New System.Drawing.Point(380, 85)

                LBL15.Visible = False
                TXT15.Visible = False
                LBL16.Visible = False
                TXT16.Visible = False
                LBL17.Visible = False
                TXT17.Visible = False
                LBL18.Visible = False
                TXT18.Visible = False
                CMDSELECIONARLIMITES.Enabled = True
                TXT81.Enabled = True
                TXT82.Enabled = True
                TXT83.Enabled = True
                TXT84.Enabled = True
                ' CARTORIO-BA1 and CARTORIO-MG both use 2 for NCDD and NCDC.
                NCDD = 2
                NCDC = 2
                ComboBox8.Text = XLNCDD(NCDD)
                ComboBox9.Text = XLNCDC(NCDC)
            Case "CARTORIO-BA2"
                ' CARTORIO-BA2 changes only the LBL74 caption and locks the limits controls and
                ' their labels. Every other field keeps the previous template's layout, and no
                ' other branch sets LBL74.
                LBL74.Text = "TRT:"

                CMDSELECIONARLIMITES.Enabled = False
                TXT81.Enabled = False
                TXT82.Enabled = False
                TXT83.Enabled = False
                TXT84.Enabled = False
                LBL81.Enabled = False
                LBL82.Enabled = False
                LBL83.Enabled = False
                LBL84.Enabled = False

            Case "CARTORIO-MG"
                LBL02.Text = "Imovel"
                TXT02.Width = 400
                LBL03.Text = "Proprietário(a)"
                LBL06.Text = "Datum"
                TXT06.Width = 70
                TXT06.Enabled = False 'SE O DATUM É FIXO, ATRIBUI AQUI
                IDATUM = 3
                XDATUM = XLDATUM(IDATUM)
                TXT06.Text = XDATUM

                LBL07.Text = "Comarca"
                LBL09.Visible = False
                TXT09.Visible = False

                LBL10.Text = "MC"
                If TXT10.Text = "" Then
                    TXT10.Text = "45"
                End If
                LBL10.Visible = True
                TXT10.Visible = True
                TXT10.Enabled = True
                TXT10.Location = New System.Drawing.Point(380, 102)
                LBL10.Location = New System.Drawing.Point(380, 85)

                LBL15.Visible = False
                TXT15.Visible = False
                LBL16.Visible = False
                TXT16.Visible = False
                LBL17.Visible = False
                TXT17.Visible = False
                LBL18.Visible = False
                TXT18.Visible = False
                ' CARTORIO-MG matches CARTORIO-BA1 except that LBL07 becomes "Comarca" and the
                ' limits controls and labels are disabled instead of enabled.
                CMDSELECIONARLIMITES.Enabled = False
                TXT81.Enabled = False
                TXT82.Enabled = False
                TXT83.Enabled = False
                TXT84.Enabled = False

                LBL81.Enabled = False
                LBL82.Enabled = False
                LBL83.Enabled = False
                LBL84.Enabled = False
                NCDD = 2
                NCDC = 2
                ComboBox8.Text = XLNCDD(NCDD)
                ComboBox9.Text = XLNCDC(NCDC)
            Case "DNIT-BA"
                LBL02.Text = "Propriedade"
                TXT02.Width = 400
                ' After this hide, TXT06 becomes visible again only with CARTORIO-RN, CARTORIO-PI,
                ' CARTORIO-SC, SIMPLES-AM1 or SIMPLES-AM2, the branches that show it. Its text is
                ' left untouched.
                LBL06.Visible = False
                TXT06.Visible = False
                LBL07.Visible = False
                TXT07.Visible = False
                LBL09.Visible = False
                TXT09.Visible = False
                LBL15.Visible = False
                TXT15.Visible = False
                LBL16.Visible = False
                TXT16.Visible = False
                LBL17.Visible = False
                TXT17.Visible = False
                LBL18.Visible = False
                TXT18.Visible = False
                CMDSELECIONARLIMITES.Enabled = True
                TXT81.Enabled = True
                TXT82.Enabled = True
                TXT83.Enabled = True
                TXT84.Enabled = True
                NCDD = 4
                NCDC = 4
                ComboBox8.Text = XLNCDD(NCDD)
                ComboBox9.Text = XLNCDC(NCDC)
            Case "DNIT"
                LBL02.Text = "Rodovia"
                TXT02.Width = 103

                ' The enable at the top of the handler undoes any lock from a datum template, so
                ' the area can be typed here.
                LBL06.Text = "Área Total(ha)"
                TXT06.Width = 120

                LBL09.Visible = False
                TXT09.Visible = False

                ' DNIT is the only branch that shows LBL16 to LBL18 and TXT16 to TXT18. Every
                ' other branch that sets them hides them.
                LBL15.Visible = True
                TXT15.Visible = True
                LBL16.Visible = True
                TXT16.Visible = True
                LBL17.Visible = True
                TXT17.Visible = True
                LBL18.Visible = True
                TXT18.Visible = True
                CMDSELECIONARLIMITES.Enabled = False
                TXT81.Enabled = False
                TXT82.Enabled = False
                TXT83.Enabled = False
                TXT84.Enabled = False
            Case "SIMPLES-MG"
                LBL02.Text = "Imovel"
                TXT02.Width = 400

                LBL07.Text = "Comarca"
                LBL07.Visible = True
                TXT07.Visible = True
                LBL09.Text = "Matricula"
                ' TXT09 moves to x 295 under the "Matricula" caption, left of the datum box that
                ' this template places at x 380.
                TXT09.Width = 75
                LBL09.Width = 75
                LBL09.Visible = True
                TXT09.Visible = True
                TXT09.Location = New System.Drawing.Point(295, 102)
                LBL09.Location = New System.Drawing.Point(295, 85)

                LBL08.Visible = False
                TXT08.Visible = False
                LBL06.Text = "Datum"
                TXT06.Enabled = False 'SE O DATUM É FIXO, ATRIBUI AQUI
                IDATUM = 3
                XDATUM = XLDATUM(IDATUM)
                TXT06.Text = XDATUM

                ' In this template the datum box takes the slot at x 380 that other templates
                ' give to TXT10. TXT10 moves to x 455 with width 25.
                TXT06.Location = New System.Drawing.Point(380, 102)
                LBL06.Location = New System.Drawing.Point(380, 85)
                TXT06.Width = 70
                LBL10.Text = "MC"
                If TXT10.Text = "" Then
                    TXT10.Text = "45"
                End If
                ' Only this branch and the SIMPLES-1 and SIMPLES-2 pair set TXT10's width, so
                ' later templates keep the last width set.
                TXT10.Width = 25
                LBL10.Visible = True
                TXT10.Visible = True
                TXT10.Enabled = True
                TXT10.Location = New System.Drawing.Point(455, 102)
                LBL10.Location = New System.Drawing.Point(455, 85)

                LBL15.Visible = False
                TXT15.Visible = False
                LBL16.Visible = False
                TXT16.Visible = False
                LBL17.Visible = False
                TXT17.Visible = False
                LBL18.Visible = False
                TXT18.Visible = False
                CMDSELECIONARLIMITES.Enabled = False
                TXT81.Enabled = False
                TXT82.Enabled = False
                TXT83.Enabled = False
                TXT84.Enabled = False

            Case "SIMPLES-1"
                LBL02.Text = "Imovel"
                TXT02.Width = 400
                ' SIMPLES-1 and SIMPLES-2 run the same steps. TXT10 and TXT09 are relabelled and
                ' given width 60, but neither is moved and TXT10 is not made visible. Their
                ' positions and TXT10's visibility therefore come from the previous template.
                LBL10.Text = "CCIR"
                TXT10.Width = 60
                LBL09.Text = "ITR"
                TXT09.Width = 60
                LBL09.Visible = True
                TXT09.Visible = True
                LBL15.Visible = False
                TXT15.Visible = False
                LBL16.Visible = False
                TXT16.Visible = False
                LBL17.Visible = False
                TXT17.Visible = False
                LBL18.Visible = False
                TXT18.Visible = False
                CMDSELECIONARLIMITES.Enabled = False
                TXT81.Enabled = False
                TXT82.Enabled = False
                TXT83.Enabled = False
                TXT84.Enabled = False
            Case "SIMPLES-2"
                LBL02.Text = "Imovel"
                TXT02.Width = 400
                LBL10.Text = "CCIR"
                TXT10.Width = 60
                LBL09.Text = "ITR"
                TXT09.Width = 60
                LBL09.Visible = True
                TXT09.Visible = True
                LBL15.Visible = False
                TXT15.Visible = False
                LBL16.Visible = False
                TXT16.Visible = False
                LBL17.Visible = False
                TXT17.Visible = False
                LBL18.Visible = False
                TXT18.Visible = False
                CMDSELECIONARLIMITES.Enabled = False
                TXT81.Enabled = False
                TXT82.Enabled = False
                TXT83.Enabled = False
                TXT84.Enabled = False
            Case "SIMPLES-RS1"
                ' SIMPLES-RS1 and SIMPLES-RS2 run the same steps. They give TXT06 the "Comarca"
                ' caption and width 120 as Case Else does, but they widen TXT02 to 400 and leave
                ' TXT15 hidden.
                LBL02.Text = "Localidade"
                TXT02.Width = 400
                LBL06.Text = "Comarca"
                TXT06.Width = 120
                LBL09.Visible = False
                TXT09.Visible = False
                LBL15.Visible = False
                TXT15.Visible = False
                LBL16.Visible = False
                TXT16.Visible = False
                LBL17.Visible = False
                TXT17.Visible = False
                LBL18.Visible = False
                TXT18.Visible = False
                CMDSELECIONARLIMITES.Enabled = True
                TXT81.Enabled = True
                TXT82.Enabled = True
                TXT83.Enabled = True
                TXT84.Enabled = True
            Case "SIMPLES-RS2"
                LBL02.Text = "Localidade"
                TXT02.Width = 400
                LBL06.Text = "Comarca"
                TXT06.Width = 120
                LBL09.Visible = False
                TXT09.Visible = False
                LBL15.Visible = False
                TXT15.Visible = False
                LBL16.Visible = False
                TXT16.Visible = False
                LBL17.Visible = False
                TXT17.Visible = False
                LBL18.Visible = False
                TXT18.Visible = False
                CMDSELECIONARLIMITES.Enabled = True
                TXT81.Enabled = True
                TXT82.Enabled = True
                TXT83.Enabled = True
                TXT84.Enabled = True


            Case "SIMPLES-PB"
                ' SIMPLES-PB and ANEEL-DUP touch only the limits controls, enabling or disabling
                ' them. All captions, sizes and positions stay as the previous template left them.
                CMDSELECIONARLIMITES.Enabled = True
                TXT81.Enabled = True
                TXT82.Enabled = True
                TXT83.Enabled = True
                TXT84.Enabled = True

            Case "ANEEL-DUP"
                CMDSELECIONARLIMITES.Enabled = False
                TXT81.Enabled = False
                TXT82.Enabled = False
                TXT83.Enabled = False
                TXT84.Enabled = False

            Case Else
                ' Case Else gives the layout for any key no label matches, including an empty
                ' selection. It shows TXT15 as "COMPL" at the top right and hides TXT09.
                LBL02.Text = "Imovel"
                TXT02.Width = 280

                LBL06.Text = "Comarca"
                TXT06.Width = 120

                LBL09.Visible = False
                TXT09.Visible = False

                LBL15.Visible = True
                LBL15.Text = "COMPL"
                LBL15.Location = New System.Drawing.Point(298, 8)
                TXT15.Visible = True
                TXT15.Width = 183
                TXT15.Location = New System.Drawing.Point(298, 25)
                LBL16.Visible = False
                TXT16.Visible = False
                LBL17.Visible = False
                TXT17.Visible = False
                LBL18.Visible = False
                TXT18.Visible = False
                CMDSELECIONARLIMITES.Enabled = False
                TXT81.Enabled = False
                TXT82.Enabled = False
                TXT83.Enabled = False
                TXT84.Enabled = False

                ' At the end of this branch the select button and TXT81 to TXT84 are enabled,
                ' while LBL81 to LBL84 keep their previous Enabled state.
                CMDSELECIONARLIMITES.Enabled = True
                TXT81.Enabled = True
                TXT82.Enabled = True
                TXT83.Enabled = True
                TXT84.Enabled = True
        End Select


    End Sub

End Class
