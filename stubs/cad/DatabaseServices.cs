// Stand-in for the DatabaseServices namespace of the CAD host picked by the build define
// (AutoCAD, GstarCAD, ZwCAD or BricsCAD/Teigha). Not the host: only what the plug-ins call.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Globalization;

#if AUTOCAD
namespace Autodesk.AutoCAD.DatabaseServices
#elif GSTARCAD
namespace Gssoft.Gscad.DatabaseServices
#elif ZWCAD
namespace ZwSoft.ZwCAD.DatabaseServices
#else
namespace Teigha.DatabaseServices
#endif
{
    public struct TypedValue
    {
        private readonly short _code;
        private readonly object _value;
        public TypedValue(int typeCode) { _code = (short)typeCode; _value = null; }
        public TypedValue(int typeCode, object value) { _code = (short)typeCode; _value = value; }
        public short TypeCode { get { return _code; } }
        public object Value { get { return _value; } }
        public override string ToString()
        {
            return "(" + _code + "," + Convert.ToString(_value, CultureInfo.InvariantCulture) + ")";
        }
    }

    public class ResultBuffer : IEnumerable, IDisposable
    {
        private readonly List<TypedValue> _values = new List<TypedValue>();
        public ResultBuffer() { }
        public ResultBuffer(params TypedValue[] values) { _values.AddRange(values); }
        public void Add(TypedValue value) { _values.Add(value); }
        public void Add(object value) { _values.Add((TypedValue)value); }
        public TypedValue[] AsArray() { return _values.ToArray(); }
        public IEnumerator GetEnumerator() { return _values.GetEnumerator(); }
        public void Dispose() { }
        public override string ToString()
        {
            return "(" + string.Join(",", _values) + ")";
        }
    }
}
