/*
 * Prepares the form's working state before its controls exist. The constructor hooks the Load,
 * Resize, Shown and FormClosing handlers, creates a FORMBD instance, and allocates fixed-size
 * string arrays for per-vertex data (coordinates, distances, azimuths, arcs, handles) and for
 * layout and legend texts. It then takes the active BricsCAD document and its editor. Dispose
 * releases the designer's component container before the base form.
 */
using System;
using System.ComponentModel;
using System.Diagnostics;
using System.Windows.Forms;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace MEMORIALINCRA
{
    public partial class FormMEMORIALINCRA : Form
    {
        [DebuggerNonUserCode()]
        public FormMEMORIALINCRA()
        {
            Load += new EventHandler(FormMEMORIALINCRA_Load);
            Resize += new EventHandler(FormMEMORIALINCRA_Resize);
            Shown += new EventHandler(FormMEMORIALINCRA_Shown);
            FormClosing += new FormClosingEventHandler(FormMEMORIALINCRA_FormClosing);

            //Referencias
            FRM = new FORMBD();
            FLAGFECHOU = false;
            // Hard-coded to 14 decimals instead of Math.PI, so results can differ slightly from
            // Math.PI beyond that precision.
            PI = 3.14159265358979;

            //Vertice/Ponto
            XVERTICE = new string[100000]; XPONTO = new string[100000]; 
            // Per-vertex arrays hold 100000 string entries each, so any index of 100000 or more
            // throws IndexOutOfRangeException.
            XDISTANCIA = new string[100000];
            XAZIMUTE = new string[100000];

            //Coordenadas Originais
            XCOORDX = new string[100000]; XCOORDY = new string[100000]; XCOORDZ = new string[100000];
            XSGX = new string[100000]; XSGY = new string[100000]; XSGZ = new string[100000];

            //Informações principais
            XSITUACAO = new string[100000]; XCONFRONTA = new string[100000];
            XFESCALA = new string[100000];

            //Coordenadas Geodesicas
            XLATITUDE = new string[100000]; XLONGITUDE = new string[100000];

            //Arco
            XRAIO = new string[100000]; XCOMP = new string[100000];

            //Handle
            XHANDLE = new string[100000];

            //Layout - Coordenada do TL
            XCOORDTLX = new string[10000]; XCOORDTLY = new string[10000]; XCOORDTLZ = new string[10000];

            //Layout - Coordenadas Geodesicas
            XLATDEC = new string[10000]; XLONDEC = new string[10000];

            //Layout - Distancia
            XDISTUTM = new string[10000]; XDISTTL = new string[10000];

            //Layout - Azimute
            XAZMUTM = new string[10000]; XAZMTL = new string[10000];

            //Layout - Metodo de posicionamento
            XMETPOS = new string[10000];

            //Layout - Tipo Limite
            XTIPLIM = new string[10000];

            //Layout - CNS, Matrícula, CNIS/CEI, PDF
            XCNS = new string[10000]; XMATR = new string[10000];
            // Layout arrays hold only 10000 entries, a tenth of the vertex arrays, so an index
            // that is valid for vertex data may overflow here.
            XDADOSPDF = new string[10000];

            //Layout - Legenda - Lista para verificar se todos os textos de legenda foram encontrados
            XLPONTO = new string[5]; XLSITUA = new string[6]; XLCONFRO = new string[5];
            XLSITUAX = new string[6]; XLCONFROX = new string[5];
            XLMC = new string[8]; XLHE = new string[2]; XLCC = new string[6];
            XLESC = new string[20]; XLFOR = new string[10]; XLDATUM = new string[4];
            XLNCDA = new string[6]; XLNCDD = new string[5]; XLNCDC = new string[13];
            XLNCDG = new string[13]; XLNCDS = new string[5];

            //Normal Auxiliar
            XFLAGNORMAU = 0; XFLAGNORMAS = 0;

            //Atribuições Finais
            doc = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument;
            // The document is fixed when the form is constructed; if MdiActiveDocument returns
            // null, reading Editor throws NullReferenceException.
            ed = doc.Editor;

            // Runs last, so every array and the document reference already exist when control
            // initialization runs.
            InitializeComponent();
        }

        [DebuggerNonUserCode()]
        protected override void Dispose(bool Disposing)
        {
            if (Disposing)
            {
                // components stays null when the designer added no components, so the check avoids
                // a null call.
                if (components != null)
                {
                    components.Dispose();
                }
            }
            base.Dispose(Disposing);
        }
    }
}
