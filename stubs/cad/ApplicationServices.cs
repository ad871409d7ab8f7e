// Stand-in for the ApplicationServices and EditorInput namespaces of the CAD host picked by the
// build define (AutoCAD, GstarCAD, ZwCAD or BricsCAD). Not the host: system variables in memory,
// modal dialogs shown as real windows, editor messages written to standard output.
using System;
using System.Collections.Generic;
using System.Windows.Forms;

#if AUTOCAD
namespace Autodesk.AutoCAD.ApplicationServices
#elif GSTARCAD
namespace Gssoft.Gscad.ApplicationServices
#elif ZWCAD
namespace ZwSoft.ZwCAD.ApplicationServices
#else
namespace Bricscad.ApplicationServices
#endif
{
#if AUTOCAD
    using Autodesk.AutoCAD.EditorInput;
#elif GSTARCAD
    using Gssoft.Gscad.EditorInput;
#elif ZWCAD
    using ZwSoft.ZwCAD.EditorInput;
#else
    using Bricscad.EditorInput;
#endif

    public static class Application
    {
        private static readonly Dictionary<string, object> SystemVariables = CreateSystemVariables();
        private static readonly DocumentCollection Documents = new DocumentCollection();

        private static Dictionary<string, object> CreateSystemVariables()
        {
            var vars = new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase);
            for (int i = 1; i <= 5; i++)
            {
                vars["USERS" + i] = "";
                vars["USERI" + i] = (short)0;
                vars["USERR" + i] = 0.0;
            }
            return vars;
        }

        public static DocumentCollection DocumentManager { get { return Documents; } }

        public static object GetSystemVariable(string name)
        {
            object value;
            if (!SystemVariables.TryGetValue(name, out value))
                throw new ArgumentException("eInvalidInput: " + name);
            return value;
        }

        public static void SetSystemVariable(string name, object value)
        {
            SystemVariables[name] = value;
        }

        public static DialogResult ShowModalDialog(Form formToShow)
        {
            return formToShow.ShowDialog();
        }
    }

    public class DocumentCollection
    {
        private readonly Document _active = new Document();
        public Document MdiActiveDocument { get { return _active; } }
    }

    public class Document
    {
        private readonly Editor _editor = new Editor();
        public Editor Editor { get { return _editor; } }
    }
}

#if AUTOCAD
namespace Autodesk.AutoCAD.EditorInput
#elif GSTARCAD
namespace Gssoft.Gscad.EditorInput
#elif ZWCAD
namespace ZwSoft.ZwCAD.EditorInput
#else
namespace Bricscad.EditorInput
#endif
{
    public class Editor
    {
        public void WriteMessage(string message)
        {
            Console.Write(message);
        }
    }
}
