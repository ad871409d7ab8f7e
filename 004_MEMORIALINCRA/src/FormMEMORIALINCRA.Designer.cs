using System.ComponentModel;
using System.Diagnostics;
using System.Windows.Forms;
using Microsoft.VisualBasic.CompilerServices;

namespace MEMORIALINCRA
{
    public partial class FormMEMORIALINCRA : Form
    {
        // Descrição: Tela principal do MEMORIALINCRA.
        // Formulario: FormMEMORIALINCRA.cs
        // Projeto: MEMORIALINCRA
        // Criado em: 08/02/2021 10:42:53

        [DebuggerNonUserCode()]
        public FormMEMORIALINCRA()
        {
            Load += FormMEMORIALINCRA_Load;
            Resize += FormMEMORIALINCRA_Resize;
            Shown += FormMEMORIALINCRA_Shown;
            FormClosing += FormMEMORIALINCRA_FormClosing;

            FRM = new FORMBD();
            FLAGFECHOU = false;

            PI = 3.14159265358979;

            XVERTICE = new string[100000];
            XPONTO = new string[100000];

            XDISTANCIA = new string[100000];
            XAZIMUTE = new string[100000];

            XCOORDX = new string[100000];
            XCOORDY = new string[100000];
            XCOORDZ = new string[100000];

            XSGX = new string[100000];
            XSGY = new string[100000];
            XSGZ = new string[100000];

            XSITUACAO = new string[100000];
            XCONFRONTA = new string[100000];

            XFESCALA = new string[100000];

            XLATITUDE = new string[100000];
            XLONGITUDE = new string[100000];

            XRAIO = new string[100000];
            XCOMP = new string[100000];

            XHANDLE = new string[100000];

            XCOORDTLX = new string[10000];
            XCOORDTLY = new string[10000];
            XCOORDTLZ = new string[10000];

            XLATDEC = new string[10000];
            XLONDEC = new string[10000];

            XDISTUTM = new string[10000];
            XDISTTL = new string[10000];

            XAZMUTM = new string[10000];
            XAZMTL = new string[10000];

            XMETPOS = new string[10000];

            XTIPLIM = new string[10000];

            XCNS = new string[10000];
            XMATR = new string[10000];
            XDADOSPDF = new string[10000];

            XLPONTO = new string[5];
            XLSITUA = new string[6];
            XLCONFRO = new string[5];
            XLSITUAX = new string[6];
            XLCONFROX = new string[5];
            XLMC = new string[8];
            XLHE = new string[2];
            XLCC = new string[6];
            XLESC = new string[20];
            XLFOR = new string[10];

            XLDATUM = new string[4];
            XLNCDA = new string[6];
            XLNCDD = new string[5];
            XLNCDC = new string[13];
            XLNCDG = new string[13];
            XLNCDS = new string[5];

            XFLAGNORMAU = 0;

            XFLAGNORMAS = 0;

            doc = GrxCAD.ApplicationServices.Application.DocumentManager.MdiActiveDocument;
            ed = doc.Editor;

            // Esta chamada é necessária pelo Windows Form Designer.
            InitializeComponent();
        }



        // Descrição: Descarrega os recursos usados.
        [DebuggerNonUserCode()]
        protected override void Dispose(bool Disposing)
        {
            if (Disposing)
            {
                if (components is object)
                    components.Dispose();
            }

            base.Dispose(Disposing);
        }
    }

}
