' Fills two labels when the form loads, and closes the form from one button. The load handler
' picks a compatibility text for the first label by matching NOMEPROG against fixed version names.
' It then always writes a fixed licensing text into the second label. NOMEPROG is only read here,
' so it has to hold its value before the form loads for the first label to get any text.
Option Compare Text

Public Class FormMSG23

    ''' <summary>
    ''' Option Compare Text makes the NOMEPROG comparisons below case-insensitive.
    ''' </summary>
    Private Sub FormMSG23_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' The new font takes only its family from the form's own Font and fixes the size at 15
        ' points in regular style, so the label does not follow the form's size or style.
        LBLCONFIGURA1.Font = New Font(Font.FontFamily, 15, FontStyle.Regular)
        ' Clearing first means a NOMEPROG that matches none of the nine names below leaves the
        ' label empty instead of keeping any designer text.
        LBLCONFIGURA1.Text = ""
        ' These are separate Ifs, not an ElseIf chain, but the nine names all differ, so at most
        ' one assigns the label; with text comparison, "topocad2000v17" still matches the V17
        ' check.
        If (NOMEPROG = "TOPOCAD2000V19") Then
            ' Only this branch puts the value of NOMEPROG before "Compatível com:".
            LBLCONFIGURA1.Text = NOMEPROG + " Compatível com:" + vbNewLine + "AutoCAD e AutoCAD C3D: 2010 ao 2025 / *AutoCAD LT: Não compatível" + vbNewLine + "BricsCAD: 2020 ao 2025 (Pro) / *Lite: Não compatível" + vbNewLine + "GstarCAD: 2020 ao 2025 (Professional, Standard e LT)" + vbNewLine + "ZWCAD: 2020 ao 2025 (Professional) / *Standard: Não compatível"
        End If
        ' In every branch the last year of each range is the version number plus 2006; for
        ' example, V18 ends at 2024 and V10 at 2016.
        If (NOMEPROG = "TOPOCAD2000V18") Then
            LBLCONFIGURA1.Text = "Compatível com:" + vbNewLine + "AutoCAD e AutoCAD C3D: 2010 ao 2024 / *AutoCAD LT: Não compatível" + vbNewLine + "BricsCAD: 2020 ao 2024 (Pro) / *Lite: Não compatível" + vbNewLine + "GstarCAD: 2020 ao 2024 (Professional, Standard e LT)" + vbNewLine + "ZWCAD: 2020 ao 2024 (Professional) / *Standard: Não compatível"
        End If
        If (NOMEPROG = "TOPOCAD2000V17") Then
            LBLCONFIGURA1.Text = "Compatível com:" + vbNewLine + "AutoCAD e AutoCAD C3D: 2010 ao 2023 / *AutoCAD LT: Não compatível" + vbNewLine + "BricsCAD: 2020 ao 2023 (Pro) / *Lite: Não compatível" + vbNewLine + "GstarCAD: 2020 ao 2023 (Professional, Standard e LT)" + vbNewLine + "ZWCAD: 2020 ao 2023 (Professional) / *Standard: Não compatível"
        End If
        If (NOMEPROG = "TOPOCAD2000V16") Then
            LBLCONFIGURA1.Text = "Compatível com:" + vbNewLine + "AutoCAD e AutoCAD C3D: 2010 ao 2022 / *AutoCAD LT: Não compatível" + vbNewLine + "BricsCAD: 2020 ao 2022 (Pro) / *Lite: Não compatível" + vbNewLine + "GstarCAD: 2020 ao 2022 (Professional, Standard e LT)" + vbNewLine + "ZWCAD: 2020 ao 2022 (Professional) / *Standard: Não compatível"
        End If
        ' From V15 down, the lower bound of the last three ranges drops from 2020 to 2017, and
        ' from V12 down to 2015.
        If (NOMEPROG = "TOPOCAD2000V15") Then
            LBLCONFIGURA1.Text = "Compatível com:" + vbNewLine + "AutoCAD e AutoCAD C3D: 2010 ao 2021 / *AutoCAD LT: Não compatível" + vbNewLine + "BricsCAD: 2017 ao 2021 (Pro) / *Lite: Não compatível" + vbNewLine + "GstarCAD: 2017 ao 2021 (Professional, Standard e LT)" + vbNewLine + "ZWCAD: 2017 ao 2021 (Professional) / *Standard: Não compatível"
        End If
        ' From V14 down, the first range starts at 2007 instead of 2010.
        If (NOMEPROG = "TOPOCAD2000V14") Then
            LBLCONFIGURA1.Text = "Compatível com:" + vbNewLine + "AutoCAD e AutoCAD C3D: 2007 ao 2020 / *AutoCAD LT: Não compatível" + vbNewLine + "BricsCAD: 2017 ao 2020 (Pro) / *Lite: Não compatível" + vbNewLine + "GstarCAD: 2017 ao 2020 (Professional, Standard e LT)" + vbNewLine + "ZWCAD: 2017 ao 2020 (Professional) / *Standard: Não compatível"
        End If
        If (NOMEPROG = "TOPOCAD2000V13") Then
            LBLCONFIGURA1.Text = "Compatível com:" + vbNewLine + "AutoCAD e AutoCAD C3D: 2007 ao 2019 / *AutoCAD LT: Não compatível" + vbNewLine + "BricsCAD: 2017 ao 2019 (Pro) / *Lite: Não compatível" + vbNewLine + "GstarCAD: 2017 ao 2019 (Professional, Standard e LT)" + vbNewLine + "ZWCAD: 2017 ao 2019 (Professional) / *Standard: Não compatível"
        End If
        If (NOMEPROG = "TOPOCAD2000V12") Then
            LBLCONFIGURA1.Text = "Compatível com:" + vbNewLine + "AutoCAD e AutoCAD C3D: 2007 ao 2018 / *AutoCAD LT: Não compatível" + vbNewLine + "BricsCAD: 2015 ao 2018 (Pro) / *Lite: Não compatível" + vbNewLine + "GstarCAD: 2015 ao 2018 (Professional, Standard e LT)" + vbNewLine + "ZWCAD: 2015 ao 2018 (Professional) / *Standard: Não compatível"
        End If
        If (NOMEPROG = "TOPOCAD2000V11") Then
            LBLCONFIGURA1.Text = "Compatível com:" + vbNewLine + "AutoCAD e AutoCAD C3D: 2007 ao 2017 / *AutoCAD LT: Não compatível" + vbNewLine + "BricsCAD: 2015 ao 2017 (Pro) / *Lite: Não compatível" + vbNewLine + "GstarCAD: 2015 ao 2017 (Professional, Standard e LT)" + vbNewLine + "ZWCAD: 2015 ao 2017 (Professional) / *Standard: Não compatível"
        End If
        If (NOMEPROG = "TOPOCAD2000V10") Then
            LBLCONFIGURA1.Text = "Compatível com:" + vbNewLine + "AutoCAD e AutoCAD C3D: 2007 ao 2016 / *AutoCAD LT: Não compatível" + vbNewLine + "BricsCAD: 2015 ao 2016 (Pro) / *Lite: Não compatível" + vbNewLine + "GstarCAD: 2015 ao 2016 (Professional, Standard e LT)" + vbNewLine + "ZWCAD: 2015 ao 2016 (Professional) / *Standard: Não compatível"
        End If
        ' Works like the first label but at 12 points; this text does not depend on NOMEPROG and
        ' is rewritten on every load.
        LBLCONFIGURA2.Font = New Font(Font.FontFamily, 12, FontStyle.Regular)
        ' The text joins literals with + across continued lines, and a doubled vbNewLine leaves a
        ' blank line between paragraphs.
        LBLCONFIGURA2.Text = "Para registro em nome de pessoa física (CPF) o programa pode ser instalado e utilizado" + vbCr +
            "em até 3 (três) micros para uso próprio e suporte técnico, não simultaneo." + vbNewLine + vbNewLine +
            "Para registro em nome de pessoa jurídica (CNPJ) o programa pode ser instalado somente em um micro para uso por qualquer pessoa da empresa e o suporte também. No caso de ser instalado em mais de um micro é necessário adquirir mais de uma licença." + vbNewLine + vbNewLine +
            "Suporte ilimitado por email, acesso remoto pelo TeamViewer por um ano, garantia geral por um ano." + vbCr +
            "Atualizações grátis enquanto versão atual" + vbCr +
            "Licença vitalícia para versão adquirida."
    End Sub

    ''' <summary>
    ''' Closing is this button's only action; nothing on the form is saved or passed back.
    ''' </summary>
    Private Sub BTN5_Click(sender As Object, e As EventArgs) Handles BTN5.Click
        Me.Close()
    End Sub
End Class
