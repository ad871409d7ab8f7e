// Stand-in for the office suite's automation bridge (COM ProgId "com.sun.star.ServiceManager"), which
// is not on this machine. Not that suite: it opens an OpenDocument spreadsheet (.ods, a zip holding
// content.xml) and reads and writes the cells of its sheets, with only the members MEMORIALINCRA's
// FCODSVB calls late-bound: ServiceManager.createInstance("com.sun.star.frame.Desktop"),
// Desktop.loadComponentFromURL(url, target, flags, args), Document.getSheets().getByIndex(i),
// Sheet.getCellByPosition(column, row).SetString(text), Sheet.IsVisible / IsActive, and
// Document.store(), which writes content.xml back into the same file.
// ProgIds.Install() plays the machine's COM class registry: Mono has no unmanaged activation, so
// CreateObject(progId) finds the classes of this assembly marked with that [ProgId].
using System;
using System.Collections.Generic;
using System.IO;
using System.IO.Compression;
using System.Linq;
using System.Reflection;
using System.Runtime.InteropServices;
using System.Xml.Linq;
using HarmonyLib;

namespace OfficeStandIn
{
    public static class ProgIds
    {
        private static readonly object Gate = new object();
        private static bool _installed;

        public static void Install()
        {
            lock (Gate)
            {
                if (_installed) return;
                var target = typeof(Type).Assembly.GetType("System.RuntimeType")
                    ?.GetMethod("GetTypeFromProgIDImpl", BindingFlags.Static | BindingFlags.NonPublic);
                if (target == null) return; // not Mono: the real COM registry answers
                new Harmony("stubs.office.progids").Patch(target,
                    prefix: new HarmonyMethod(typeof(ProgIds).GetMethod("Prefix", BindingFlags.Static | BindingFlags.NonPublic)));
                _installed = true;
            }
        }

        private static bool Prefix(object[] __args, ref Type __result)
        {
            string progId = (string)__args[0];
            var type = typeof(ProgIds).Assembly.GetTypes().FirstOrDefault(t => t.GetCustomAttributes(typeof(ProgIdAttribute), false)
                .Cast<ProgIdAttribute>().Any(a => string.Equals(a.Value, progId, StringComparison.OrdinalIgnoreCase)));
            if (type == null) return true;
            __result = type;
            return false;
        }
    }

    [ComVisible(true), ProgId("com.sun.star.ServiceManager")]
    public class ServiceManager
    {
        public object createInstance(string name)
        {
            if (name == "com.sun.star.frame.Desktop") return new Desktop();
            throw new COMException("service not available: " + name);
        }
    }

    public class Desktop
    {
        public object loadComponentFromURL(string url, string target, int flags, object args)
        {
            string path = Uri.UnescapeDataString(url.StartsWith("file:///") ? url.Substring(8) : url);
            if (!File.Exists(path) && File.Exists("/" + path)) path = "/" + path;
            return new SpreadsheetDocument(path);
        }
    }

    public class SpreadsheetDocument
    {
        internal static readonly XNamespace Office = "urn:oasis:names:tc:opendocument:xmlns:office:1.0";
        internal static readonly XNamespace Table = "urn:oasis:names:tc:opendocument:xmlns:table:1.0";
        internal static readonly XNamespace Text = "urn:oasis:names:tc:opendocument:xmlns:text:1.0";
        private readonly string _path;
        private readonly XDocument _content;

        public SpreadsheetDocument(string path)
        {
            _path = path;
            using (var zip = ZipFile.OpenRead(path))
            using (var stream = zip.GetEntry("content.xml").Open())
                _content = XDocument.Load(stream);
        }

        public Sheets getSheets()
        {
            return new Sheets(_content.Descendants(Table + "table").ToList());
        }

        public void store()
        {
            using (var zip = ZipFile.Open(_path, ZipArchiveMode.Update))
            {
                zip.GetEntry("content.xml").Delete();
                using (var stream = zip.CreateEntry("content.xml").Open())
                    _content.Save(stream);
            }
        }
    }

    public class Sheets
    {
        private readonly List<XElement> _tables;
        internal Sheets(List<XElement> tables) { _tables = tables; }
        public Sheet getByIndex(int index) { return new Sheet(_tables[index]); }
    }

    public class Sheet
    {
        private readonly XElement _table;
        internal Sheet(XElement table) { _table = table; }
        public bool IsVisible { get; set; }
        public bool IsActive { get; set; }

        public Cell getCellByPosition(int column, int row)
        {
            var t = SpreadsheetDocument.Table;
            var rowElement = Split(_table.Elements(t + "table-row"), t + "number-rows-repeated", row,
                () => new XElement(t + "table-row", new XElement(t + "table-cell")), e => _table.Add(e));
            var cell = Split(rowElement.Elements().Where(e => e.Name == t + "table-cell" || e.Name == t + "covered-table-cell"),
                t + "number-columns-repeated", column, () => new XElement(t + "table-cell"), e => rowElement.Add(e));
            return new Cell(cell);
        }

        // The element standing at position index of a run of elements with repeat counts: a repeated
        // element is cut so that the one at index stands alone; missing positions are added at the end.
        private static XElement Split(IEnumerable<XElement> items, XName repeat, int index, Func<XElement> make, Action<XElement> append)
        {
            int at = 0;
            foreach (var item in items.ToList())
            {
                int count = (int?)item.Attribute(repeat) ?? 1;
                if (index < at + count)
                {
                    int before = index - at, after = count - before - 1;
                    item.SetAttributeValue(repeat, null);
                    if (before > 0) item.AddBeforeSelf(Repeated(item, repeat, before));
                    if (after > 0) item.AddAfterSelf(Repeated(item, repeat, after));
                    return item;
                }
                at += count;
            }
            for (; at < index; at++) append(make());
            var added = make();
            append(added);
            return added;
        }

        private static XElement Repeated(XElement item, XName repeat, int count)
        {
            var copy = new XElement(item);
            if (count > 1) copy.SetAttributeValue(repeat, count);
            return copy;
        }
    }

    public class Cell
    {
        private readonly XElement _cell;
        internal Cell(XElement cell) { _cell = cell; }

        public void SetString(string value)
        {
            _cell.Name = SpreadsheetDocument.Table + "table-cell";
            foreach (var a in _cell.Attributes().Where(a => a.Name.Namespace == SpreadsheetDocument.Office).ToList()) a.Remove();
            _cell.SetAttributeValue(SpreadsheetDocument.Office + "value-type", "string");
            _cell.RemoveNodes();
            _cell.Add(new XElement(SpreadsheetDocument.Text + "p", value));
        }
    }
}
