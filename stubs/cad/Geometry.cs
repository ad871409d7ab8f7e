// Stand-in for the Geometry namespace of the CAD host picked by the build define
// (AutoCAD, GstarCAD, ZwCAD or BricsCAD/Teigha). Not the host: only what the plug-ins call.
using System;
using System.Globalization;

#if AUTOCAD
namespace Autodesk.AutoCAD.Geometry
#elif GSTARCAD
namespace Gssoft.Gscad.Geometry
#elif ZWCAD
namespace ZwSoft.ZwCAD.Geometry
#else
namespace Teigha.Geometry
#endif
{
    public struct Point2d
    {
        public Point2d(double x, double y) { X = x; Y = y; }
        public double X { get; private set; }
        public double Y { get; private set; }
        public override string ToString()
        {
            return string.Format(CultureInfo.InvariantCulture, "({0},{1})", X, Y);
        }
    }

    public struct Point3d
    {
        public Point3d(double x, double y, double z) { X = x; Y = y; Z = z; }
        public double X { get; private set; }
        public double Y { get; private set; }
        public double Z { get; private set; }
        public override string ToString()
        {
            return string.Format(CultureInfo.InvariantCulture, "({0},{1},{2})", X, Y, Z);
        }
    }
}
