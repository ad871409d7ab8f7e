' Option Compare Text makes every string = in this file case-insensitive, so a lower-case spelling
' of a tag in NOMEPROG still matches its branch.
Option Compare Text
''' <summary>
''' Shows compatibility and licensing text chosen by the value of NOMEPROG. Load first clears the
''' top label, then tests NOMEPROG against each known program tag in turn and fills the label with
''' that tag's list of supported host applications and year ranges. The lower label always gets the
''' same licensing terms. The close button only closes the form.
''' </summary>
Public Class FormMSG23
    Private Sub FormMSG23_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' Fixed 15 points, the largest size among these message forms, with the family taken from
        ' the form's font.
        Me.LBLCONFIGURA1.Font = New Font(Me.Font.FontFamily, 15, FontStyle.Regular)
        ' Cleared first so that, when NOMEPROG matches none of the tags below, the label shows
        ' nothing instead of designer text.
        Me.LBLCONFIGURA1.Text = ""

        ' These are separate If statements, not ElseIf, so every test runs, but the tags are
        ' distinct literals and at most one assigns the text. Only this branch prefixes the list
        ' with NOMEPROG itself.
        If NOMEPROG = "TOPOCAD2000V19" Then LBLCONFIGURA1.Text = NOMEPROG + " Compatível com:" + vbCrLf +
         "AutoCAD e AutoCAD C3D: 2010 ao 2025 / *AutoCAD LT: Não compatível" + vbCrLf +
         "BricsCAD: 2020 ao 2025 (Pro) / *Lite: Não compatível" + vbCrLf +
         "GstarCAD: 2020 ao 2025 (Professional, Standard e LT)" + vbCrLf +
         "ZWCAD: 2020 ao 2025 (Professional) / *Standard: Não compatível"

        ' Same four-line layout as the other branches; only the year bounds differ between tags,
        ' so adding a tag means copying a block and changing its bounds.
        If NOMEPROG = "TOPOCAD2000V18" Then LBLCONFIGURA1.Text = "Compatível com:" + vbCrLf +
            "AutoCAD e AutoCAD C3D: 2010 ao 2024 / *AutoCAD LT: Não compatível" + vbCrLf +
            "BricsCAD: 2020 ao 2024 (Pro) / *Lite: Não compatível" + vbCrLf +
            "GstarCAD: 2020 ao 2024 (Professional, Standard e LT)" + vbCrLf +
            "ZWCAD: 2020 ao 2024 (Professional) / *Standard: Não compatível"

        If NOMEPROG = "TOPOCAD2000V17" Then LBLCONFIGURA1.Text = "Compatível com:" + vbCrLf +
            "AutoCAD e AutoCAD C3D: 2010 ao 2023 / *AutoCAD LT: Não compatível" + vbCrLf +
            "BricsCAD: 2020 ao 2023 (Pro) / *Lite: Não compatível" + vbCrLf +
            "GstarCAD: 2020 ao 2023 (Professional, Standard e LT)" + vbCrLf +
            "ZWCAD: 2020 ao 2023 (Professional) / *Standard: Não compatível"

        If NOMEPROG = "TOPOCAD2000V16" Then LBLCONFIGURA1.Text = "Compatível com:" + vbCrLf +
           "AutoCAD e AutoCAD C3D: 2010 ao 2022 / *AutoCAD LT: Não compatível" + vbCrLf +
           "BricsCAD: 2020 ao 2022 (Pro) / *Lite: Não compatível" + vbCrLf +
           "GstarCAD: 2020 ao 2022 (Professional, Standard e LT)" + vbCrLf +
           "ZWCAD: 2020 ao 2022 (Professional) / *Standard: Não compatível"

        ' Older tags lower the starting years as well as the end years, so each block must be
        ' checked as a whole, not just its last year.
        If NOMEPROG = "TOPOCAD2000V15" Then LBLCONFIGURA1.Text = "Compatível com:" + vbCrLf +
           "AutoCAD e AutoCAD C3D: 2010 ao 2021 / *AutoCAD LT: Não compatível" + vbCrLf +
           "BricsCAD: 2017 ao 2021 (Pro) / *Lite: Não compatível" + vbCrLf +
           "GstarCAD: 2017 ao 2021 (Professional, Standard e LT)" + vbCrLf +
           "ZWCAD: 2017 ao 2021 (Professional) / *Standard: Não compatível"

        If NOMEPROG = "TOPOCAD2000V14" Then LBLCONFIGURA1.Text = "Compatível com:" + vbCrLf +
             "AutoCAD e AutoCAD C3D: 2007 ao 2020 / *AutoCAD LT: Não compatível" + vbCrLf +
             "BricsCAD: 2017 ao 2020 (Pro) / *Lite: Não compatível" + vbCrLf +
             "GstarCAD: 2017 ao 2020 (Professional, Standard e LT)" + vbCrLf +
             "ZWCAD: 2017 ao 2020 (Professional) / *Standard: Não compatível"

        If NOMEPROG = "TOPOCAD2000V13" Then LBLCONFIGURA1.Text = "Compatível com:" + vbCrLf +
            "AutoCAD e AutoCAD C3D: 2007 ao 2019 / *AutoCAD LT: Não compatível" + vbCrLf +
            "BricsCAD: 2017 ao 2019 (Pro) / *Lite: Não compatível" + vbCrLf +
            "GstarCAD: 2017 ao 2019 (Professional, Standard e LT)" + vbCrLf +
            "ZWCAD: 2017 ao 2019 (Professional) / *Standard: Não compatível"

        If NOMEPROG = "TOPOCAD2000V12" Then LBLCONFIGURA1.Text = "Compatível com:" + vbCrLf +
            "AutoCAD e AutoCAD C3D: 2007 ao 2018 / *AutoCAD LT: Não compatível" + vbCrLf +
            "BricsCAD: 2015 ao 2018 (Pro) / *Lite: Não compatível" + vbCrLf +
            "GstarCAD: 2015 ao 2018 (Professional, Standard e LT)" + vbCrLf +
            "ZWCAD: 2015 ao 2018 (Professional) / *Standard: Não compatível"

        If NOMEPROG = "TOPOCAD2000V11" Then LBLCONFIGURA1.Text = "Compatível com:" + vbCrLf +
           "AutoCAD e AutoCAD C3D: 2007 ao 2017 / *AutoCAD LT: Não compatível" + vbCrLf +
           "BricsCAD: 2015 ao 2017 (Pro) / *Lite: Não compatível" + vbCrLf +
           "GstarCAD: 2015 ao 2017 (Professional, Standard e LT)" + vbCrLf +
           "ZWCAD: 2015 ao 2017 (Professional) / *Standard: Não compatível"

        If NOMEPROG = "TOPOCAD2000V10" Then LBLCONFIGURA1.Text = "Compatível com:" + vbCrLf +
           "AutoCAD e AutoCAD C3D: 2007 ao 2016 / *AutoCAD LT: Não compatível" + vbCrLf +
           "BricsCAD: 2015 ao 2016 (Pro) / *Lite: Não compatível" + vbCrLf +
           "GstarCAD: 2015 ao 2016 (Professional, Standard e LT)" + vbCrLf +
           "ZWCAD: 2015 ao 2016 (Professional) / *Standard: Não compatível"

        ' The licensing label is set regardless of NOMEPROG, at a fixed 12 points.
        Me.LBLCONFIGURA2.Font = New Font(Me.Font.FontFamily, 12, FontStyle.Regular)
        ' Lines within a paragraph are joined with vbCr alone, while paragraphs are separated by
        ' two vbCrLf pairs.
        Me.LBLCONFIGURA2.Text = "Para registro em nome de pessoa física (CPF) o programa pode ser instalado e utilizado" + vbCr + "em até 3 (três) micros para uso próprio e suporte técnico, não simultaneo." + vbCrLf + vbCrLf +
          "Para registro em nome de pessoa jurídica (CNPJ) o programa pode ser instalado somente em um micro para uso por qualquer pessoa da empresa e o suporte também. No caso de ser instalado em mais de um micro é necessário adquirir mais de uma licença." + vbCrLf + vbCrLf +
          "Suporte ilimitado por email, acesso remoto pelo TeamViewer por um ano, garantia geral por um ano." + vbCr +
          "Atualizações grátis enquanto versão atual" + vbCr +
          "Licença vitalícia para versão adquirida."
    End Sub

    ''' <summary>
    ''' Closes without setting any result, so a caller learns nothing from this button beyond the
    ''' form closing.
    ''' </summary>
    Private Sub BTN5_Click(sender As Object, e As EventArgs) Handles BTN5.Click
        Me.Close()
    End Sub
End Class
