// Stand-in for the Janus GridEX layouts (Janus.Windows.GridEX: GridEXLayout, GridEXLayoutCollection and the grid's
// layout members). A layout is the grid's columns, sort keys, groups, format conditions and settings written as
// <GridEXLayoutData> XML; an incremental layout holds only what differs from its parent.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Globalization;
using System.Linq;
using System.Reflection;
using System.Xml.Linq;
using Janus.Windows.Common.Layouts;

namespace Janus.Windows.GridEX
{
    public class GridEXLayout
    {
        internal GridEX grid;
        public GridEXLayout() { ChildLayouts = new GridEXLayoutCollection(null) { parent = this }; }
        public string Key { get; set; } = "";
        public string Description { get; set; } = "";
        public object Tag { get; set; }
        public string LayoutString { get; set; } = "<GridEXLayoutData></GridEXLayoutData>";
        public object DataSource { get; set; }
        public string DataMember { get; set; } = "";
        internal GridEXLayout ParentLayout { get; set; }
        public GridEXLayoutCollection ChildLayouts { get; }
        /// <summary>Images and other objects the designer keeps beside the layout string.</summary>
        public JanusLayoutReferenceCollection LayoutReferences { get; } = new JanusLayoutReferenceCollection();
        internal GridEX GridEX => grid ?? ParentLayout?.GridEX;
        public void SetDataBinding(object dataSource, string dataMember) { DataSource = dataSource; DataMember = dataMember ?? ""; }
        public bool IsCurrentLayout
        {
            get => GridEX != null && GridEX.CurrentLayout == this;
            set { if (value && GridEX != null) GridEX.CurrentLayout = this; else pendingCurrent = value; }
        }
        internal bool pendingCurrent;
    }

    public class GridEXLayoutCollection : GridEXItemList<GridEXLayout>
    {
        private readonly GridEX grid;
        internal GridEXLayout parent;
        internal GridEXLayoutCollection(GridEX grid) { this.grid = grid; }
        public override GridEXLayout Add(GridEXLayout layout)
        {
            Adopt(layout);
            return base.Add(layout);
        }
        private void Adopt(GridEXLayout layout)
        {
            layout.grid = grid; layout.ParentLayout = parent;
            if (layout.pendingCurrent && layout.GridEX != null) { layout.pendingCurrent = false; layout.GridEX.CurrentLayout = layout; }
            foreach (var child in layout.ChildLayouts) { child.ParentLayout = layout; if (child.pendingCurrent && layout.GridEX != null) { child.pendingCurrent = false; layout.GridEX.CurrentLayout = child; } }
        }
    }

    public partial class GridEX
    {
        private GridEXLayout currentLayout;

        /// <summary>The layout shown; setting it binds the layout's data (if it has some) and applies it over its parents.</summary>
        public GridEXLayout CurrentLayout
        {
            get => currentLayout;
            set
            {
                currentLayout = value;
                if (value == null) return;
                var chain = new List<GridEXLayout>();
                for (var l = value; l != null; l = l.ParentLayout) chain.Insert(0, l);
                if (value.DataSource != null) { dataSource = value.DataSource; dataMember = value.DataMember; }
                suspend++;
                try
                {
                    if (value.DataSource != null) Bind();
                    foreach (var l in chain) ApplyLayoutString(l.LayoutString);
                }
                finally { suspend--; }
                RebuildColumns();
                Refetch();
            }
        }

        /// <summary>A layout set in the designer: applied at once, like CurrentLayout.</summary>
        public GridEXLayout DesignTimeLayout
        {
            get => currentLayout;
            set { if (value != null) { value.grid = this; CurrentLayout = value; } }
        }

        /// <summary>Finds a layout by key among the grid's layouts and their children.</summary>
        public GridEXLayout FindLayout(string key)
        {
            GridEXLayout Find(IEnumerable<GridEXLayout> ls)
            {
                foreach (var l in ls)
                {
                    if (string.Equals(l.Key, key, StringComparison.OrdinalIgnoreCase)) return l;
                    var c = Find(l.ChildLayouts);
                    if (c != null) return c;
                }
                return null;
            }
            return Find(Layouts);
        }

        /// <summary>
        /// Layout XML here carries only these column and grid properties, plus the root table's
        /// caption, key, columns, sort keys, groups and format conditions. Janus layout strings
        /// hold many more settings and the child tables as well.
        /// </summary>
        private static readonly string[] columnProps =
            { "Caption", "DataMember", "Key", "Position", "Visible", "Width", "EditType", "ColumnType", "FormatString", "ShowInFieldChooser", "Bound", "ImageIndex" };
        private static readonly string[] gridProps =
            { "AllowEdit", "AllowAddNew", "AllowDelete", "ColumnHeaders", "GroupByBoxVisible", "SelectionMode", "HideSelection", "GridLines", "ColumnAutoResize", "EditMode" };

        /// <summary>The grid's state as layout XML.</summary>
        internal string GetLayoutString()
        {
            XElement Props(object o, string name, IEnumerable<string> names) =>
                new XElement(name, names.Select(n => new XElement(n, ToText(o.GetType().GetProperty(n).GetValue(o)))));
            var cols = rootTable.Columns.ToList();
            var root = new XElement("RootTable",
                new XElement("Caption", rootTable.Caption), new XElement("Key", rootTable.Key),
                new XElement("Columns", new XAttribute("Collection", "true"),
                    cols.Select((c, i) => new XElement("Column" + i, new XAttribute("ID", c.Key), Props(c, "x", columnProps).Elements()))),
                new XElement("SortKeys", new XAttribute("Collection", "true"),
                    rootTable.SortKeys.Select((k, i) => new XElement("SortKey" + i, new XAttribute("ID", "SortKey" + i),
                        new XElement("ColIndex", cols.IndexOf(k.Column)), new XElement("SortOrder", k.SortOrder)))),
                new XElement("Groups", new XAttribute("Collection", "true"),
                    rootTable.Groups.Select((g, i) => new XElement("Group" + i, new XAttribute("ID", "Group" + i),
                        new XElement("ColIndex", cols.IndexOf(g.Column)), new XElement("SortOrder", g.SortOrder)))),
                new XElement("FormatConditions", new XAttribute("Collection", "true"),
                    rootTable.FormatConditions.Select((f, i) => new XElement("Condition" + i, new XAttribute("ID", f.Key),
                        new XElement("ColIndex", cols.IndexOf(f.Column)), new XElement("ConditionOperator", f.ConditionOperator),
                        new XElement("Value1", ToText(f.Value1)), new XElement("Key", f.Key),
                        StyleElement(f.FormatStyle)))));
            var data = new XElement("GridEXLayoutData", root, Props(this, "x", gridProps).Elements());
            return data.ToString(SaveOptions.DisableFormatting);
        }

        private static XElement StyleElement(GridEXFormatStyle s)
        {
            var e = new XElement("FormatStyle");
            if (!s.ForeColor.IsEmpty) e.Add(new XElement("ForeColor", ToText(s.ForeColor)));
            if (s.Font != null) e.Add(new XElement("Font", ToText(s.Font)));
            if (s.FontSize > 0) e.Add(new XElement("FontSize", ToText(s.FontSize)));
            foreach (var n in new[] { "FontBold", "FontItalic" })
            {
                var v = (TriState)typeof(GridEXFormatStyle).GetProperty(n).GetValue(s);
                if (v != TriState.Empty) e.Add(new XElement(n, v));
            }
            return e;
        }

        private static string ToText(object v)
        {
            if (v == null) return "";
            if (v is Color || v is Font) return TypeDescriptor.GetConverter(v).ConvertToInvariantString(v);
            return Convert.ToString(v, CultureInfo.InvariantCulture);
        }

        private static object FromText(string text, Type t)
        {
            if (t == typeof(string)) return text;
            if (t.IsEnum) return Enum.Parse(t, text, true);
            if (t == typeof(object)) return text;
            var conv = TypeDescriptor.GetConverter(t);
            return conv.ConvertFromInvariantString(text);
        }

        /// <summary>Sets each named simple property of o that the element holds; names the object lacks are left.</summary>
        private static void SetProps(object o, XElement e)
        {
            foreach (var child in e.Elements())
            {
                if (child.HasElements) continue;
                PropertyInfo p = null;
                for (var t0 = o.GetType(); p == null && t0 != null; t0 = t0.BaseType)
                    p = t0.GetProperty(child.Name.LocalName, BindingFlags.Public | BindingFlags.Instance | BindingFlags.DeclaredOnly);
                if (p == null || !p.CanWrite || p.GetIndexParameters().Length > 0) continue;
                var t = p.PropertyType;
                if (!(t.IsEnum || t.IsPrimitive || t == typeof(string) || t == typeof(Color) || t == typeof(Font))) continue;
                try { p.SetValue(o, FromText(child.Value, t)); }
                catch (Exception ex) when (ex is ArgumentException || ex is FormatException || ex is NotSupportedException || ex is TargetInvocationException) { }
            }
        }

        private void ApplyLayoutString(string xml)
        {
            if (string.IsNullOrEmpty(xml)) return;
            var data = XElement.Parse(xml);
            bool incremental = (string)data.Attribute("Incremental") == "true";
            var root = data.Element("RootTable");
            bool Given(string name) => root.Element(name) != null && (string)root.Element(name).Attribute("UseDefault") != "true";
            if (root != null)
            {
                if (root.Element("Caption") != null) rootTable.Caption = root.Element("Caption").Value;
                if (root.Element("Key") != null) rootTable.Key = root.Element("Key").Value;
                var colsEl = root.Element("Columns");
                if (Given("Columns"))
                {
                    if (!incremental) rootTable.Columns.Clear();
                    foreach (var ce in colsEl.Elements())
                    {
                        string key = (string)ce.Element("Key") ?? (string)ce.Attribute("ID") ?? "";
                        var col = rootTable.Columns[key];
                        if (col == null) { col = new GridEXColumn(key) { DataMember = "" }; rootTable.Columns.Add(col); }
                        SetProps(col, ce);
                    }
                }
                var cols = rootTable.Columns.ToList();
                GridEXColumn ColAt(XElement e) { int i = (int?)e.Element("ColIndex") ?? -1; return i >= 0 && i < cols.Count ? cols[i] : null; }
                SortOrder OrderOf(XElement e) => e.Element("SortOrder") == null ? SortOrder.Ascending : (SortOrder)Enum.Parse(typeof(SortOrder), e.Element("SortOrder").Value);
                if (Given("SortKeys") || !incremental)
                {
                    rootTable.SortKeys.Clear();
                    foreach (var ke in root.Element("SortKeys")?.Elements() ?? Enumerable.Empty<XElement>())
                        if (ColAt(ke) != null) rootTable.SortKeys.Add(new GridEXSortKey(ColAt(ke), OrderOf(ke)));
                }
                if (Given("Groups") || !incremental)
                {
                    rootTable.Groups.Clear();
                    foreach (var ge in root.Element("Groups")?.Elements() ?? Enumerable.Empty<XElement>())
                        if (ColAt(ge) != null) rootTable.Groups.Add(new GridEXGroup { Column = ColAt(ge), SortOrder = OrderOf(ge) });
                }
                if (Given("FormatConditions") || !incremental)
                {
                    rootTable.FormatConditions.Clear();
                    foreach (var fe in root.Element("FormatConditions")?.Elements() ?? Enumerable.Empty<XElement>())
                    {
                        var fc = new GridEXFormatCondition(ColAt(fe), ConditionOperator.Equal, (string)fe.Element("Value1"))
                        { Key = (string)fe.Element("Key") ?? (string)fe.Attribute("ID") ?? "" };
                        if (fe.Element("ConditionOperator") != null) fc.ConditionOperator = (ConditionOperator)Enum.Parse(typeof(ConditionOperator), fe.Element("ConditionOperator").Value);
                        if (fe.Element("FormatStyle") != null) SetProps(fc.FormatStyle, fe.Element("FormatStyle"));
                        rootTable.FormatConditions.Add(fc);
                    }
                }
            }
            SetProps(this, data);
        }
    }
}
