// Stands in for FarPoint Spread for Windows Forms (outside code that cannot be had here):
// the serializer that the project uses to copy a template sheet (GetObjectXml, then LoadObjectXml).
using System;
using System.Collections.Generic;
using System.Xml.Linq;
using FarPoint.Win.Spread;

namespace FarPoint.Win
{
    /// <summary>
    /// Writes an object to XML and reads it back. The XML written here names a deep copy of the
    /// sheet taken when it is written and kept in this process, so reading it gives a new sheet
    /// with the same layout, cells and styles as the sheet had then.
    /// </summary>
    public static class Serializer
    {
        private static readonly Dictionary<string, SheetView> copies = new Dictionary<string, SheetView>();
        private static int next;

        public static string GetObjectXml(object obj, string name)
        {
            if (!(obj is SheetView sheet)) throw new NotSupportedException("Only sheets can be written: " + obj?.GetType());
            var copy = (SheetView)sheet.Clone();
            string id;
            lock (copies) { id = (++next).ToString(); copies[id] = copy; }
            return new XElement(string.IsNullOrEmpty(name) ? "Object" : name,
                new XAttribute("type", typeof(SheetView).FullName), new XAttribute("copy", id),
                new XAttribute("SheetName", sheet.SheetName ?? ""), new XAttribute("RowCount", sheet.RowCount),
                new XAttribute("ColumnCount", sheet.ColumnCount)).ToString();
        }

        public static object LoadObjectXml(Type type, string xml, string name)
        {
            var root = XElement.Parse(xml);
            if (!string.IsNullOrEmpty(name) && root.Name.LocalName != name) return null;
            var id = (string)root.Attribute("copy");
            SheetView copy;
            lock (copies) { if (id == null || !copies.TryGetValue(id, out copy)) return null; }
            if (type != null && !type.IsAssignableFrom(typeof(SheetView))) return null;
            // each read gives its own sheet, so the same XML can be read more than once
            return copy.Clone();
        }
    }
}
