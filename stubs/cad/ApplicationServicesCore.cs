// Stand-in for the ApplicationServices.Core namespace of the CAD host picked by the build define
// (AutoCAD, GstarCAD, ZwCAD or BricsCAD). Not the host: Core.Application reads and writes the same
// in-memory system variables as ApplicationServices.Application.
#if AUTOCAD
namespace Autodesk.AutoCAD.ApplicationServices.Core
#elif GSTARCAD
namespace Gssoft.Gscad.ApplicationServices.Core
#elif ZWCAD
namespace ZwSoft.ZwCAD.ApplicationServices.Core
#else
namespace Bricscad.ApplicationServices.Core
#endif
{
    public static class Application
    {
        public static object GetSystemVariable(string name)
        {
            return ApplicationServices.Application.GetSystemVariable(name);
        }

        public static void SetSystemVariable(string name, object value)
        {
            ApplicationServices.Application.SetSystemVariable(name, value);
        }
    }
}
