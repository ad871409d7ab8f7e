using System;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace MEMORIALGERAL
{
    public partial class FormMEMORIALGERAL : System.Windows.Forms.Form
    {
        private void FormMEMORIALGERAL_Load(object sender, EventArgs e)
        {
            XFLAGVERIFICA = true;
            XLPONTO[0] = "M-Marco";
            XLPONTO[1] = "P-Ponto";
            XLPONTO[2] = "V-Vertice";
            XLPONTO[3] = "O-Paralelo";
            XLPONTO[4] = "R-Registro";

            XLSITUA[0] = "Estrada";
            XLSITUA[1] = "Corrego";
            XLSITUA[2] = "Fazenda";
            XLSITUA[3] = "Propriedade";
            XLSITUA[4] = "Propriedade e Propriedade";
            XLSITUA[5] = "Outros";

            XLSITUAX[0] = " no limite da faixa de domínio da Estrada XXXX, que liga XXXX e YYYYY ";
            XLSITUAX[1] = " na margem esquerda do Córrego XXXX ";
            XLSITUAX[2] = " na divisa da Fazenda XXXX, código do imovel ZZZ ";
            XLSITUAX[3] = " nos limites da propriedade de FULANOXXXX  ";
            XLSITUAX[4] = " nos limites da propriedade de FULANOXXXX e nos limites da propriedade de CICRANOYYYY ";
            XLSITUAX[5] = " na XXXXXXX ";

            XLCONFRO[0] = "Estrada";
            XLCONFRO[1] = "Corrego";
            XLCONFRO[2] = "Fazenda";
            XLCONFRO[3] = "Propriedade";
            XLCONFRO[4] = "Outros";

            XLCONFROX[0] = " pelo limite da faixa de domínio da Estrada XXXX ";
            XLCONFROX[1] = " pelo referido córrego a montante ";
            XLCONFROX[2] = " confrontando com a Fazenda XXXX ";
            XLCONFROX[3] = " confrontando com a propriedade de FULANOXXX ";
            XLCONFROX[4] = " confrontando com XXXXXXX ";

            XLDATUM[0] = "SAD-69";
            XLDATUM[1] = "Córrego Alegre";
            XLDATUM[2] = "WGS-84";
            XLDATUM[3] = "SIRGAS2000";
            IDATUM = 3;

            ComboBox7.Items.AddRange(XLDATUM);
            ComboBox7.Text = XLDATUM[IDATUM];
            XDATUM = XLDATUM[IDATUM];

            XLMC[0] = "33";
            XLMC[1] = "39";
            XLMC[2] = "45";
            XLMC[3] = "51";
            XLMC[4] = "57";
            XLMC[5] = "63";
            XLMC[6] = "69";
            XLMC[7] = "75";

            ComboBox4.Items.AddRange(XLMC);
            ComboBox4.Text = "51";

            ComboBox3.Text = "S";

            XLESC[0] = "100";
            XLESC[1] = "125";
            XLESC[2] = "200";
            XLESC[3] = "250";
            XLESC[4] = "500";
            XLESC[5] = "750";
            XLESC[6] = "1000";
            XLESC[7] = "1250";
            XLESC[8] = "2000";
            XLESC[9] = "2500";
            XLESC[10] = "5000";
            XLESC[11] = "7500";
            XLESC[12] = "10000";
            XLESC[13] = "12500";
            XLESC[14] = "15000";
            XLESC[15] = "20000";
            XLESC[16] = "25000";
            XLESC[17] = "50000";
            XLESC[18] = "75000";
            XLESC[19] = "100000";

            ComboBox5.Items.AddRange(XLESC);
            ComboBox5.Text = "2000";

            XLFOR[0] = "A0";
            XLFOR[1] = "A1";
            XLFOR[2] = "A1-SC";
            XLFOR[3] = "A2";
            XLFOR[4] = "A3";
            XLFOR[5] = "A4";

            ComboBox6.Items.AddRange(XLFOR);
            ComboBox6.Text = "A0";

            XLNCDA[0] = "-1";
            XLNCDA[1] = "0";
            XLNCDA[2] = "1";
            XLNCDA[3] = "2";
            XLNCDA[4] = "3";
            XLNCDA[5] = "4";

            ComboBox11.Items.AddRange(XLNCDA);
            ComboBox11.Text = "0";

            XLNCDD[0] = "0";
            XLNCDD[1] = "1";
            XLNCDD[2] = "2";
            XLNCDD[3] = "3";
            XLNCDD[4] = "4";

            ComboBox8.Items.AddRange(XLNCDD);
            ComboBox8.Text = "3";

            XLNCDC[0] = "0";
            XLNCDC[1] = "1";
            XLNCDC[2] = "2";
            XLNCDC[3] = "3";
            XLNCDC[4] = "4";
            XLNCDC[5] = "5";
            XLNCDC[6] = "6";

            ComboBox9.Items.AddRange(XLNCDC);
            ComboBox9.Text = "3";

            XLNCDG[0] = "0";
            XLNCDG[1] = "1";
            XLNCDG[2] = "2";
            XLNCDG[3] = "3";
            XLNCDG[4] = "4";
            XLNCDG[5] = "5";
            XLNCDG[6] = "6";
            XLNCDG[7] = "7";
            XLNCDG[8] = "8";

            ComboBox14.Items.AddRange(XLNCDG);
            ComboBox14.Text = "0";

            XLMODMEM[0] = "USUARIO-MOD -<Modelo Definido e Selecionado pelo Usuario>";
            XLMODMEM[1] = "NBR-17047   -Vertice/Latitude/Longitude/Confrontante/Distancia/Complemento";
            XLMODMEM[2] = "GERAL-1     -+Confrontante/Azimute/Distancia/Ponto/UTM N,E";
            XLMODMEM[3] = "GERAL-2     -+Confrontante/Azimute/Distancia/Marco";
            XLMODMEM[4] = "GERAL-3     -+Confrontante/Azimute/Distancia/Ponto/UTM N,E";
            XLMODMEM[5] = "GERAL-4     -+Azimute/Distancia/Quadrante/Confrontante/Vertice/UTM N,E";
            XLMODMEM[6] = "GERAL-5     -+Confrontante/Distancia/Ponto/UTM N,E";
            XLMODMEM[7] = "GERAL-6     -+Confrontante/Azimute/Distancia/Vertice/TPL Y,X";
            XLMODMEM[8] = "GERAL-7     -+Vertice/UTM:N,E/GEO:LON,LAT/Azimute/Rumo/Distancia/Confrontante";
            XLMODMEM[9] = "GERAL-8     -+Limites,Confrontante/Azimute/Distancia/Vertice/UTM:N,E";
            XLMODMEM[10] = "GERAL-GO    -+Confrontante/Azimute/Distancia/Vertice/UTM N,E";
            XLMODMEM[11] = "GERAL-MA    -+DESCRITIVO + NBR-17047 UTM N,E";
            XLMODMEM[12] = "GERAL-RS    -+Deflexão/Azimute/Distancia/Ponto/Confrontante/UTM N,E";
            XLMODMEM[13] = "GERAL-SC1   -+NBR-17047 + DESCRITIVO GEO:LON,LAT";
            XLMODMEM[14] = "GERAL-SC2   -+NBR-17047 + DESCRITIVO GEO:LON,LAT,ELEV";
            XLMODMEM[15] = "GERAL-SC3   -+DESCRITIVO + NBR-17047 GEO:LON,LAT";
            XLMODMEM[16] = "GERAL-TM-POA-+Confrontante/Distancia/Azimute/Vertice/UTM N,E";
            XLMODMEM[17] = "CARTORIO-BA1-+Limites,Confrontante/Quadrante/Azimute/Distancia/Vertice/UTM:N,E";
            XLMODMEM[18] = "CARTORIO-BA2-+Confrontante/Azimute/Distancia/Vertice/UTM:E,N";
            XLMODMEM[19] = "CARTORIO-CE -+Limites,Confrontante/Azimute/Distancia/Marco/UTM:E,N";
            XLMODMEM[20] = "CARTORIO-MA -+Limites,Confrontante/Azimute/Distancia/Marco/UTM:E,N";
            XLMODMEM[21] = "CARTORIO-MG -+Confrontante/Quadrante/Azimute/Distancia/Vertice/UTM:N,E";
            XLMODMEM[22] = "CARTORIO-PA -+Limites,Confrontante/Azimute/Distancia/Marco/UTM:E,N";
            XLMODMEM[23] = "CARTORIO-PI -+Limites,Confrontante/Azimute/Distancia/Vertice/UTM:N,E";
            XLMODMEM[24] = "CARTORIO-RN -+Limites,Confrontante/Azimute/Distancia/Vertice/UTM:N,E";
            XLMODMEM[25] = "CARTORIO-RO -+Limites,Confrontante/Azimute/Distancia/Vertice/UTM:N,E";
            XLMODMEM[26] = "CARTORIO-SC1-+Limites,Confrontante/Distancia/Vertice/UTM:N,E";
            XLMODMEM[27] = "CARTORIO-SC2-+Azimute/Distancia/Vertice/UTM:N,E/GEO:LAT,LON/Confrontante";
            XLMODMEM[28] = "CARTORIO-SC3-Azimute/Distancia/Vertice/GEO:LAT,LON/Confrontante";
            XLMODMEM[29] = "CARTORIO-SP1-+Confrontante/Azimute/Distancia/Vertice/GEO:LON,LAT";
            XLMODMEM[30] = "CARTORIO-SP2-+Confrontante/Distancia/Azimute/Vertice/UTM:N,E/GEO:LAT,LON";
            XLMODMEM[31] = "CARTORIO-SP3-+Deflexão/Confrontante/Distancia/Azimute/Marco/UTM:N,E/GEO:LAT,LON";
            XLMODMEM[32] = "CARTORIO-SP4-+Azimute/Distancia/Confrontante/Ponto/UTM N,E";
            XLMODMEM[33] = "CARTORIO-SP5-+Confrontante/Distancia/Azimute/Vertice/UTM:N,E/GEO:LAT,LON";
            XLMODMEM[34] = "CARTORIO-SP6-Azimute/Distancia/Confrontante/Ponto/GEO(DEC):LON,LAT/UTM:E,N";
            XLMODMEM[35] = "SIMPLES-1   -Azimute/Distancia/Vertice/...Confrontantes";
            XLMODMEM[36] = "SIMPLES-2   -Azimute/Distancia/Vertice/...Confrontantes/...Declaração Limites";
            XLMODMEM[37] = "SIMPLES-3   -Azimute/Distancia/Confrontante/Ponto";
            XLMODMEM[38] = "SIMPLES-AM1 -Limites,Azimute/Distancia/Confrontante/Vertice/UTM:N,E";
            XLMODMEM[39] = "SIMPLES-AM2 -Limite/Confrontante/PontoP/RTM:N,E/Azimute/Distancia//Ponto";
            XLMODMEM[40] = "SIMPLES-DF  -Azimute/Distancia(Kr)/Vertice/UTM:N,E";
            XLMODMEM[41] = "SIMPLES-MG  -+Confrontante/Azimute/Distancia/Vertice/UTM:N,E";
            XLMODMEM[42] = "SIMPLES-PB  -Vertice/UTM N,E/Confrontante/Azimute/Distancia";
            XLMODMEM[43] = "SIMPLES-SC1 -Vertice/Azimute/Angulo Interno/Distancia/Confrontante";
            XLMODMEM[44] = "SIMPLES-SC2 -Angulo Interno/Azimute/Distancia/Confrontante/Ponto/UTM:E,N";
            XLMODMEM[45] = "SIMPLES-SC3 -Angulo Interno/Azimute/Distancia/Confrontante/Ponto/UTM:E,N/...Anuências";
            XLMODMEM[46] = "SIMPLES-SC4 -Angulo Interno/Confrontante/Distancia/Ponto/UTM:E,N";
            XLMODMEM[47] = "SIMPLES-SC5 -Vertice/GEO:LON,LAT/Azimute/Angulo Interno/Distancia/Confrontante";
            XLMODMEM[48] = "SIMPLES-SE  -Deflexão/Ponto/Azimute/Distancia/Confrontante";
            XLMODMEM[49] = "SIMPLES-SP1 -Rumo/Distancia/Marco/Confrontante";
            XLMODMEM[50] = "SIMPLES-SP2 -Azimute/Distancia/Vertice/Confrontante";
            XLMODMEM[51] = "SIMPLES-SP3A-Deflexão/Azimute/Distancia/Ponto/UTM:N,E/Confrontante";
            XLMODMEM[52] = "SIMPLES-SP3B-Deflexão/Azimute/Distancia/Ponto/Confrontante";
            XLMODMEM[53] = "SIMPLES-SP4A-Deflexão/Angulo interno/Distancia/Ponto/UTM:N,E/Confrontante";
            XLMODMEM[54] = "SIMPLES-SP4B-Deflexão/Angulo interno/Distancia/Ponto/Confrontante";
            XLMODMEM[55] = "SIMPLES-SP5 -Deflexão/Confrontante/Azimute/Distancia/Vertice/UTM N,E";
            XLMODMEM[56] = "SIMPLES-RO  -Limites,Azimute/Distancia/Confrontante/Marco";
            XLMODMEM[57] = "SIMPLES-RS1 -Limites,Vertice/Confrontante/Extensão/Angulo interno";
            XLMODMEM[58] = "SIMPLES-RS2 -Deflexão/Angulo interno/Distancia/Confrontante/Ponto";
            XLMODMEM[59] = "SIMPLES-RS3 -Vertice/UTM:N,E/Azimute/Angulo Interno/Distancia/Confrontante";
            XLMODMEM[60] = "TABULAR-AM  -+Vertices/Distancia/Azimute/MC/UTM:E,N/Confrontante";
            XLMODMEM[61] = "TABULAR-GEO -+Vertice/Geografica:LON,LAT/Azimute/Distancia/Confrontante";
            XLMODMEM[62] = "TABULAR-UTM -+Vertice/UTM:N,E/Azimute/Distancia/Confrontante";
            XLMODMEM[63] = "ANEEL-DUP   -+Vertice/UTM N,E/Confrontante/Azimute/Distancia";
            XLMODMEM[64] = "DER-PR      -Rumo/Distancia/Marco/Confrontante";
            XLMODMEM[65] = "DNIT        -Confrontante/Azimute/Distancia/Vertice/UTM;N,E";
            XLMODMEM[66] = "DNIT-BA     -Limites,Confrontante/Quadrante/Azimute/Distancia/Ponto/UTM:N,E";
            XLMODMEM[67] = "LT-COELBA   -Limites,Confrontante/Azimute/Distancia/Ponto/UTM:E,N";
            XLMODMEM[68] = "MEMO-2E     -Vertice/UTM N,E/Azimute/Distancia/Confrontante";
            XLMODMEM[69] = "*OUTROS*";

            ComboBox10.Items.AddRange(XLMODMEM);
            ComboBox10.Text = "GERAL-1";

            if (Operators.CompareString(ComboBox5.Text, "", false) == 0)
                ComboBox5.Text = "2000";

            if (Operators.CompareString(ComboBox6.Text, "", false) == 0)
                ComboBox6.Text = "A0";

            if (Operators.CompareString(ComboBox10.Text, "", false) == 0)
                ComboBox10.Text = "GERAL";

            ComboBox12.Items.Clear();
            ComboBox12.Items.Add("Arial");
            ComboBox12.Items.Add("Arial Narrow");
            ComboBox12.Items.Add("Calibri");
            ComboBox12.Items.Add("Cambria");
            ComboBox12.Items.Add("Courier New");
            ComboBox12.Items.Add("Times New Roman");
            ComboBox12.Items.Add("Lucida Sans");
            ComboBox12.Items.Add("Romans");
            ComboBox12.Text = VSXNFONTE;

            VIXTIPO = 0;

            SUB_MEMORIAL_LE_VAR();

            ModMEMORIALGERAL.FLAGOK = true;

            SetForegroundWindow(this.Handle);

            RESIZEFORM();
        }

        public void RESIZEFORM()
        {
            CtrlPos = new ControlPlaces[this.Controls.Count + 1];
            {
                int I = 0;
                foreach (System.Windows.Forms.Control CTRL in this.Controls)
                {
                    CtrlPos[I].Contrl = CTRL;
                    CtrlPos[I].Left = CTRL.Left;
                    CtrlPos[I].Top = CTRL.Top;
                    CtrlPos[I].Width = CTRL.Width;
                    CtrlPos[I].Height = CTRL.Height;
                    I += 1;
                }
            }
            CtrlPos[Information.UBound(CtrlPos, 1)].Left = this.Left;
            CtrlPos[Information.UBound(CtrlPos, 1)].Top = this.Top;
            CtrlPos[Information.UBound(CtrlPos, 1)].Width = this.Width;
            CtrlPos[Information.UBound(CtrlPos, 1)].Height = this.Height;
        }

        private void ComboBox1_TextChanged(object eventSender, EventArgs eventArgs)
        {
            int KK = ComboBox1.SelectedIndex;
            string TK;
            TK = Strings.Mid(XLPONTO[KK], 1, 1);
            TXTPONTO.Text = TK + Strings.Mid(TXTPONTO.Text, 2);
            XPONTO[ILBP] = TXTPONTO.Text;
            if (ILBP == 0) XPONTO[XNPT - 1] = XPONTO[ILBP];
            if (ILBP == XNPT - 1) XPONTO[0] = XPONTO[ILBP];
            LBPONTOS_ATUALIZA();
        }

        private void ComboBox2_TextChanged(object eventSender, EventArgs eventArgs)
        {
            int N = ComboBox2.SelectedIndex;
            TXTSITUACAO.Text = XLSITUAX[N];
        }

        private void ComboBox3_SelectedIndexChanged(object sender, EventArgs e)
        {
        }

        private void ComboBox7_SelectedIndexChanged(object sender, EventArgs e)
        {
            int NTS = ComboBox7.SelectedIndex;
            XDATUM = XLDATUM[NTS];
            IDATUM = NTS;
        }

        private void ComboBox11_SelectedIndexChanged(object sender, EventArgs e)
        {
            NCDA = ComboBox11.SelectedIndex - 1;
            LBPONTOS_ATUALIZA();
            SUB_PERIMETRO();
        }

        private void ComboBox8_SelectedIndexChanged(object sender, EventArgs e)
        {
            NCDD = ComboBox8.SelectedIndex;
            LBPONTOS_ATUALIZA();
            SUB_PERIMETRO();
        }

        private void ComboBox9_SelectedIndexChanged(object sender, EventArgs e)
        {
            NCDC = ComboBox9.SelectedIndex;
            LBPONTOS_ATUALIZA();
        }

        private void ComboBox14_SelectedIndexChanged(object sender, EventArgs e)
        {
            NCDG = ComboBox14.SelectedIndex;
        }
    }
}
