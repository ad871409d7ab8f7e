' Shows which host CAD releases and licence terms apply to the running program edition. On load,
' the first label is cleared and then filled by matching Module1.NOMEPROG against a fixed set of
' edition names. The second label always gets the same licence and support text. Option Compare
' Text makes every string = test in this file case-insensitive, so the edition match does not
' depend on how NOMEPROG is capitalised. NOMEPROG must be set elsewhere before this form loads,
' and the form only reads it. The button handler closes the window without changing anything.
Option Compare Text

Public Class FormMSG4
    Private Sub FormMSG4_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Uses the form's own font family at 15 points, larger than the licence label below, so
        ' the compatibility list stands out.
        LBLCONFIGURA1.Font = New Font(Font.FontFamily, 15, FontStyle.Regular)
        ' Clearing first means the label stays empty when NOMEPROG matches none of the edition
        ' names below, instead of keeping whatever text the designer gave it.
        LBLCONFIGURA1.Text = ""
        ' The checks are separate If blocks rather than ElseIf. Each one compares against a
        ' different literal, so at most one can match and only one text is assigned. Only this
        ' branch starts the text with the program name, while the others begin with the heading
        ' alone.
        If Module1.NOMEPROG = "TOPOCAD2000V19" Then
            LBLCONFIGURA1.Text =
                        NOMEPROG & " Compatível com:" & vbCrLf &
                        "AutoCAD e AutoCAD C3D: 2010 ao 2025 / *AutoCAD LT: Não compatível" & vbCrLf &
                        "BricsCAD: 2020 ao 2025 (Pro) / *Lite: Não compatível" & vbCrLf &
                        "GstarCAD: 2020 ao 2025 (Professional, Standard e LT)" & vbCrLf &
                        "ZWCAD: 2020 ao 2025 (Professional) / *Standard: Não compatível"
        End If
        ' Each lower edition repeats the same five-line layout. Every upper release bound is one
        ' year earlier than in the block just above, so this block's bounds each sit one below
        ' those of the newest edition.
        If Module1.NOMEPROG = "TOPOCAD2000V18" Then
            LBLCONFIGURA1.Text =
                        "Compatível com:" & vbCrLf &
                        "AutoCAD e AutoCAD C3D: 2010 ao 2024 / *AutoCAD LT: Não compatível" & vbCrLf &
                        "BricsCAD: 2020 ao 2024 (Pro) / *Lite: Não compatível" & vbCrLf &
                        "GstarCAD: 2020 ao 2024 (Professional, Standard e LT)" & vbCrLf &
                        "ZWCAD: 2020 ao 2024 (Professional) / *Standard: Não compatível"
        End If
        If Module1.NOMEPROG = "TOPOCAD2000V17" Then
            LBLCONFIGURA1.Text =
                        "Compatível com:" & vbCrLf &
                        "AutoCAD e AutoCAD C3D: 2010 ao 2023 / *AutoCAD LT: Não compatível" & vbCrLf &
                        "BricsCAD: 2020 ao 2023 (Pro) / *Lite: Não compatível" & vbCrLf &
                        "GstarCAD: 2020 ao 2023 (Professional, Standard e LT)" & vbCrLf &
                        "ZWCAD: 2020 ao 2023 (Professional) / *Standard: Não compatível"
        End If
        If Module1.NOMEPROG = "TOPOCAD2000V16" Then
            LBLCONFIGURA1.Text =
                        "Compatível com:" & vbCrLf &
                        "AutoCAD e AutoCAD C3D: 2010 ao 2022 / *AutoCAD LT: Não compatível" & vbCrLf &
                        "BricsCAD: 2020 ao 2022 (Pro) / *Lite: Não compatível" & vbCrLf &
                        "GstarCAD: 2020 ao 2022 (Professional, Standard e LT)" & vbCrLf &
                        "ZWCAD: 2020 ao 2022 (Professional) / *Standard: Não compatível"
        End If
        ' From this edition down, the lower bounds of the last three lines also start earlier than
        ' in the newer editions. The first line keeps its newer lower bound until the next block.
        If Module1.NOMEPROG = "TOPOCAD2000V15" Then
            LBLCONFIGURA1.Text =
                        "Compatível com:" & vbCrLf &
                        "AutoCAD e AutoCAD C3D: 2010 ao 2021 / *AutoCAD LT: Não compatível" & vbCrLf &
                        "BricsCAD: 2017 ao 2021 (Pro) / *Lite: Não compatível" & vbCrLf &
                        "GstarCAD: 2017 ao 2021 (Professional, Standard e LT)" & vbCrLf &
                        "ZWCAD: 2017 ao 2021 (Professional) / *Standard: Não compatível"
        End If
        ' Here the first line's lower bound moves earlier as well, so each range in this block is
        ' wider at its start than in the blocks above.
        If Module1.NOMEPROG = "TOPOCAD2000V14" Then
            LBLCONFIGURA1.Text =
                        "Compatível com:" & vbCrLf &
                        "AutoCAD e AutoCAD C3D: 2007 ao 2020 / *AutoCAD LT: Não compatível" & vbCrLf &
                        "BricsCAD: 2017 ao 2020 (Pro) / *Lite: Não compatível" & vbCrLf &
                        "GstarCAD: 2017 ao 2020 (Professional, Standard e LT)" & vbCrLf &
                        "ZWCAD: 2017 ao 2020 (Professional) / *Standard: Não compatível"
        End If
        If Module1.NOMEPROG = "TOPOCAD2000V13" Then
            LBLCONFIGURA1.Text =
                        "Compatível com:" & vbCrLf &
                        "AutoCAD e AutoCAD C3D: 2007 ao 2019 / *AutoCAD LT: Não compatível" & vbCrLf &
                        "BricsCAD: 2017 ao 2019 (Pro) / *Lite: Não compatível" & vbCrLf &
                        "GstarCAD: 2017 ao 2019 (Professional, Standard e LT)" & vbCrLf &
                        "ZWCAD: 2017 ao 2019 (Professional) / *Standard: Não compatível"
        End If
        If Module1.NOMEPROG = "TOPOCAD2000V12" Then
            LBLCONFIGURA1.Text =
                        "Compatível com:" & vbCrLf &
                        "AutoCAD e AutoCAD C3D: 2007 ao 2018 / *AutoCAD LT: Não compatível" & vbCrLf &
                        "BricsCAD: 2015 ao 2018 (Pro) / *Lite: Não compatível" & vbCrLf &
                        "GstarCAD: 2015 ao 2018 (Professional, Standard e LT)" & vbCrLf &
                        "ZWCAD: 2015 ao 2018 (Professional) / *Standard: Não compatível"
        End If
        If Module1.NOMEPROG = "TOPOCAD2000V11" Then
            LBLCONFIGURA1.Text =
                        "Compatível com:" & vbCrLf &
                        "AutoCAD e AutoCAD C3D: 2007 ao 2017 / *AutoCAD LT: Não compatível" & vbCrLf &
                        "BricsCAD: 2015 ao 2017 (Pro) / *Lite: Não compatível" & vbCrLf &
                        "GstarCAD: 2015 ao 2017 (Professional, Standard e LT)" & vbCrLf &
                        "ZWCAD: 2015 ao 2017 (Professional) / *Standard: Não compatível"
        End If
        ' This is the last name checked. Any other NOMEPROG value falls through every block and
        ' leaves the label empty.
        If Module1.NOMEPROG = "TOPOCAD2000V10" Then
            LBLCONFIGURA1.Text =
                        "Compatível com:" & vbCrLf &
                        "AutoCAD e AutoCAD C3D: 2007 ao 2016 / *AutoCAD LT: Não compatível" & vbCrLf &
                        "BricsCAD: 2015 ao 2016 (Pro) / *Lite: Não compatível" & vbCrLf &
                        "GstarCAD: 2015 ao 2016 (Professional, Standard e LT)" & vbCrLf &
                        "ZWCAD: 2015 ao 2016 (Professional) / *Standard: Não compatível"
        End If
        ' The licence text uses 12 points, smaller than the 15-point compatibility list, so the
        ' version-specific part reads first.
        LBLCONFIGURA2.Font = New Font(Font.FontFamily, 12, FontStyle.Regular)
        ' This text does not depend on NOMEPROG, so every edition shows the same terms. Lines
        ' joined with vbCr break without a blank line, while the vbCrLf pairs put a blank line
        ' between paragraphs.
        LBLCONFIGURA2.Text =
                        "Para registro em nome de pessoa física (CPF) o programa pode ser instalado e utilizado" & vbCr &
                        "em até 3 (três) micros para uso próprio e suporte técnico, não simultaneo." & vbCrLf & vbCrLf &
                        "Para registro em nome de pessoa jurídica (CNPJ) o programa pode ser instalado somente em um micro para uso por qualquer pessoa da empresa e o suporte também. No caso de ser instalado em mais de um micro é necessário adquirir mais de uma licença." & vbCrLf & vbCrLf &
                        "Suporte ilimitado por email, acesso remoto pelo TeamViewer por um ano, garantia geral por um ano." & vbCr &
                        "Atualizações grátis enquanto versão atual" & vbCr &
                        "Licença vitalícia para versão adquirida."
    End Sub

    ''' <summary>
    ''' The only button handler on this form.
    ''' </summary>
    Private Sub BTN5_Click(sender As Object, e As EventArgs) Handles BTN5.Click
        ' Closing is the only action, and nothing set during load is kept afterwards.
        Me.Close()
    End Sub
End Class
