// Stand-in for the Runtime namespace of the CAD host picked by the build define
// (AutoCAD, GstarCAD, ZwCAD or BricsCAD/Teigha). Not the host: only what the plug-ins call.
using System;

#if AUTOCAD
namespace Autodesk.AutoCAD.Runtime
#elif GSTARCAD
namespace Gssoft.Gscad.Runtime
#elif ZWCAD
namespace ZwSoft.ZwCAD.Runtime
#else
namespace Teigha.Runtime
#endif
{
    public interface IExtensionApplication
    {
        void Initialize();
        void Terminate();
    }

    [AttributeUsage(AttributeTargets.Method, AllowMultiple = true)]
    public sealed class CommandMethodAttribute : Attribute
    {
        public CommandMethodAttribute(string globalName) { GlobalName = globalName; }
        public string GlobalName { get; private set; }
    }

    [AttributeUsage(AttributeTargets.Method, AllowMultiple = true)]
    public sealed class LispFunctionAttribute : Attribute
    {
        public LispFunctionAttribute(string globalName) { GlobalName = globalName; }
        public string GlobalName { get; private set; }
    }

    // The hosts' own Lisp type codes.
    public enum LispDataType : short
    {
        None = 5000,
        Double = 5001,
        Point2d = 5002,
        Int16 = 5003,
        Angle = 5004,
        Text = 5005,
        ObjectId = 5006,
        SelectionSet = 5007,
        Orientation = 5008,
        Point3d = 5009,
        Int32 = 5010,
        Void = 5014,
        ListBegin = 5016,
        ListEnd = 5017,
        DottedPair = 5018,
        Nil = 5019,
        DxfCode0 = 5020,
        T_atom = 5021
    }

    public class Exception : System.Exception
    {
        public Exception() { }
        public Exception(string message) : base(message) { }
    }
}
