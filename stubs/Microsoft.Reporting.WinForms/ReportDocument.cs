// Stand-in for Microsoft.Reporting.WinForms: lays out a report definition (RDL 2005/2008/2010/2016) on pages.
// Report items flow top to bottom in the order of their Top; items that start on one line stand side by side.
// Textbox, Image (embedded, external, database), Rectangle (with page breaks), Tablix/Table (static and detail
// rows, filters) and Subreport (raising SubreportProcessing once per instance, in document order) are laid out;
// page header and footer go on every page. Other items (charts, maps, lines) are left out.
using System;
using System.Collections.Generic;
using System.Data;
using System.Globalization;
using System.IO;
using System.Xml;

namespace Microsoft.Reporting.WinForms
{
    internal class PageOp
    {
        public double X, Y, W, H;
        public string Text;          // text op when not null
        public double FontSize = 10;
        public bool Bold;
        public byte[] Image;         // image op when not null
    }

    internal class ReportPage
    {
        public double Width, Height;
        public List<PageOp> Ops = new List<PageOp>();
    }

    internal class ReportDocument
    {
        private readonly LocalReport report;
        private readonly XmlDocument xml = new XmlDocument();
        private readonly Dictionary<string, DataTable> dataSets = new Dictionary<string, DataTable>(StringComparer.OrdinalIgnoreCase);
        private readonly Dictionary<string, Dictionary<string, string>> fieldMaps = new Dictionary<string, Dictionary<string, string>>(StringComparer.OrdinalIgnoreCase);
        private readonly Dictionary<string, List<string>> parameters = new Dictionary<string, List<string>>(StringComparer.OrdinalIgnoreCase);
        private readonly ReportDocument root;
        private readonly List<ReportPage> pages;
        public string Name;

        // page geometry (points)
        private double pageW = Cm(21), pageH = Cm(29.7), marginL = Cm(1), marginR = Cm(1), marginT = Cm(1), marginB = Cm(1);
        private double headerH, footerH;
        private int page;
        private double y;

        public ReportDocument(LocalReport report) : this(report, report.Definition, report.DataSources, null, null) { }

        private ReportDocument(LocalReport report, string definition, IEnumerable<ReportDataSource> sources,
                               IList<ReportParameterInfo> subParameters, ReportDocument root)
        {
            this.report = report;
            this.root = root ?? this;
            pages = root == null ? new List<ReportPage>() : root.pages;
            if (string.IsNullOrEmpty(definition))
                throw new LocalProcessingException("An error occurred during local report processing.",
                                                   new InvalidOperationException("The report definition for report '" + report.DisplayName + "' has not been specified"));
            xml.LoadXml(definition);
            Name = report.DisplayName;

            foreach (XmlElement ds in Elements(xml.DocumentElement, "DataSets", "DataSet"))
            {
                string name = ds.GetAttribute("Name");
                Dictionary<string, string> map = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
                foreach (XmlElement f in Elements(ds, "Fields", "Field"))
                {
                    XmlElement df = Child(f, "DataField");
                    map[f.GetAttribute("Name")] = df != null ? df.InnerText : f.GetAttribute("Name");
                }
                fieldMaps[name] = map;
                foreach (ReportDataSource src in sources)
                    if (string.Equals(src.Name, name, StringComparison.OrdinalIgnoreCase))
                        dataSets[name] = AsTable(src.Value);
            }

            foreach (XmlElement p in Elements(xml.DocumentElement, "ReportParameters", "ReportParameter"))
            {
                string pname = p.GetAttribute("Name");
                List<string> vals = null;
                if (subParameters != null)
                {
                    foreach (ReportParameterInfo i in subParameters)
                        if (string.Equals(i.Name, pname, StringComparison.OrdinalIgnoreCase)) vals = new List<string>(i.Values);
                }
                else if (report.ParameterValues.ContainsKey(pname)) vals = report.ParameterValues[pname];
                if (vals == null)
                {
                    vals = new List<string>();
                    foreach (XmlElement v in Descendants(p, "DefaultValue"))
                        foreach (XmlElement vv in Descendants(v, "Value")) vals.Add(vv.InnerText);
                }
                parameters[pname] = vals;
            }
        }

        internal static List<string> ParameterNames(string definition)
        {
            List<string> l = new List<string>();
            if (string.IsNullOrEmpty(definition)) return l;
            XmlDocument d = new XmlDocument();
            d.LoadXml(definition);
            foreach (XmlElement p in Elements(d.DocumentElement, "ReportParameters", "ReportParameter")) l.Add(p.GetAttribute("Name"));
            return l;
        }

        private static DataTable AsTable(object value)
        {
            if (value is DataTable) return (DataTable)value;
            if (value is DataView) return ((DataView)value).ToTable();
            if (value is DataSet && ((DataSet)value).Tables.Count > 0) return ((DataSet)value).Tables[0];
            return null;
        }

        public object Parameter(string name)
        {
            List<string> v;
            if (parameters.TryGetValue(name, out v) && v.Count > 0) return v[0];
            return null;
        }

        public string ColumnOf(DataTable t, string field)
        {
            foreach (KeyValuePair<string, DataTable> kv in dataSets)
                if (kv.Value == t && fieldMaps[kv.Key].ContainsKey(field)) return fieldMaps[kv.Key][field];
            return field;
        }

        private List<DataRow> Rows(string dataSetName)
        {
            DataTable t;
            List<DataRow> l = new List<DataRow>();
            if (dataSetName != null && dataSets.TryGetValue(dataSetName, out t) && t != null)
                foreach (DataRow r in t.Rows) if (r.RowState != DataRowState.Deleted) l.Add(r);
            return l;
        }

        private List<DataRow> DefaultScope()
        {
            foreach (XmlElement ds in Elements(xml.DocumentElement, "DataSets", "DataSet")) return Rows(ds.GetAttribute("Name"));
            return new List<DataRow>();
        }

        // ---------- layout of the whole report ----------
        public List<ReportPage> Layout()
        {
            XmlElement pageEl = Child(xml.DocumentElement, "Page") ?? Descendant(xml.DocumentElement, "Page") ?? xml.DocumentElement;
            pageW = Size(Child(pageEl, "PageWidth"), pageW);
            pageH = Size(Child(pageEl, "PageHeight"), pageH);
            marginL = Size(Child(pageEl, "LeftMargin"), marginL);
            marginR = Size(Child(pageEl, "RightMargin"), marginR);
            marginT = Size(Child(pageEl, "TopMargin"), marginT);
            marginB = Size(Child(pageEl, "BottomMargin"), marginB);
            XmlElement header = Descendant(xml.DocumentElement, "PageHeader");
            XmlElement footer = Descendant(xml.DocumentElement, "PageFooter");
            headerH = header != null ? Size(Child(header, "Height"), 0) : 0;
            footerH = footer != null ? Size(Child(footer, "Height"), 0) : 0;

            NewPage();
            EvalContext c = new EvalContext { Doc = this, Scope = DefaultScope() };
            XmlElement body = Descendant(xml.DocumentElement, "Body");
            if (body != null) LayoutItems(Child(body, "ReportItems"), marginL, pageW - marginL - marginR, c);

            for (int i = 0; i < pages.Count; i++)
            {
                EvalContext pc = new EvalContext { Doc = this, Scope = c.Scope, PageNumber = i + 1, TotalPages = pages.Count };
                if (header != null) { page = i; y = marginT; LayoutItems(Child(header, "ReportItems"), marginL, pageW - marginL - marginR, pc, true); }
                if (footer != null) { page = i; y = pageH - marginB - footerH; LayoutItems(Child(footer, "ReportItems"), marginL, pageW - marginL - marginR, pc, true); }
            }
            return pages;
        }

        private double Top { get { return marginT + headerH; } }
        private double Bottom { get { return pageH - marginB - footerH; } }

        private void NewPage()
        {
            page = pages.Count;
            pages.Add(new ReportPage { Width = pageW, Height = pageH });
            y = Top;
        }

        private void Advance(double height, bool fixedBand)
        {
            if (fixedBand) return;
            if (y + height > Bottom && y > Top + 0.5)
            {
                if (page + 1 < pages.Count) { page++; y = Top; } else NewPage();
            }
        }

        private void LayoutItems(XmlElement items, double x0, double width, EvalContext c, bool fixedBand = false)
        {
            if (items == null) return;
            List<XmlElement> list = new List<XmlElement>();
            foreach (XmlNode n in items.ChildNodes) if (n is XmlElement) list.Add((XmlElement)n);
            list.Sort((a, b) =>
            {
                int r = Size(Child(a, "Top"), 0).CompareTo(Size(Child(b, "Top"), 0));
                return r != 0 ? r : Size(Child(a, "Left"), 0).CompareTo(Size(Child(b, "Left"), 0));
            });

            double prevDesignBottom = -1;
            int i = 0;
            while (i < list.Count)
            {
                double top = Size(Child(list[i], "Top"), 0);
                List<XmlElement> band = new List<XmlElement>();
                double bandBottom = top;
                while (i < list.Count && Math.Abs(Size(Child(list[i], "Top"), 0) - top) < 0.5)
                {
                    band.Add(list[i]);
                    bandBottom = Math.Max(bandBottom, top + Size(Child(list[i], "Height"), 0));
                    i++;
                }
                if (prevDesignBottom >= 0 && top > prevDesignBottom) y += top - prevDesignBottom;
                else if (prevDesignBottom < 0) y += top;
                prevDesignBottom = bandBottom;

                int startPage = page; double startY = y;
                int endPage = page; double endY = y;
                foreach (XmlElement item in band)
                {
                    page = startPage; y = startY;
                    double left = Size(Child(item, "Left"), 0);
                    double w = Size(Child(item, "Width"), width - left);
                    if (left + w > width + 0.5) w = Math.Max(10, width - left);
                    LayoutItem(item, x0 + left, w, c, fixedBand);
                    if (page > endPage || (page == endPage && y > endY)) { endPage = page; endY = y; }
                }
                page = endPage; y = endY;
            }
        }

        private bool Hidden(XmlElement item, EvalContext c)
        {
            XmlElement vis = Child(item, "Visibility");
            if (vis == null) return false;
            XmlElement h = Child(vis, "Hidden");
            return h != null && Expr.ToBool(Expr.Evaluate(h.InnerText, c));
        }

        private void LayoutItem(XmlElement item, double x, double w, EvalContext c, bool fixedBand)
        {
            if (Hidden(item, c)) return;
            double h = Size(Child(item, "Height"), 0);
            switch (item.LocalName)
            {
                case "Textbox": LayoutTextbox(item, x, w, h, c, fixedBand); break;
                case "Image": LayoutImage(item, x, w, h, c, fixedBand); break;
                case "Rectangle":
                    {
                        string brk = BreakLocation(item);
                        if ((brk == "Start" || brk == "StartAndEnd") && y > Top + 0.5 && !fixedBand) NewPageOrNext();
                        double start = y; int startPage = page;
                        LayoutItems(Child(item, "ReportItems"), x, w, c, fixedBand);
                        if (page == startPage && y < start + h) y = start + h;
                        if ((brk == "End" || brk == "StartAndEnd") && !fixedBand) NewPageOrNext();
                        break;
                    }
                case "Subreport": LayoutSubreport(item, x, w, c); break;
                case "Tablix":
                case "Table":
                    LayoutTablix(item, x, w, c, fixedBand); break;
                default:
                    y += h; break;
            }
        }

        private void NewPageOrNext()
        {
            if (page + 1 < pages.Count) { page++; y = Top; } else NewPage();
        }

        private static string BreakLocation(XmlElement item)
        {
            XmlElement pb = Child(item, "PageBreak");
            if (pb != null && Child(pb, "BreakLocation") != null) return Child(pb, "BreakLocation").InnerText;
            XmlElement a = Child(item, "PageBreakAtStart"), e = Child(item, "PageBreakAtEnd");
            if (a != null && a.InnerText == "true") return "Start";
            if (e != null && e.InnerText == "true") return "End";
            return null;
        }

        // ---------- textbox ----------
        internal string TextOf(XmlElement tb, EvalContext c, out double size, out bool bold)
        {
            size = 10; bold = false;
            List<string> paragraphs = new List<string>();
            foreach (XmlElement para in Elements(tb, "Paragraphs", "Paragraph"))
            {
                string s = string.Empty;
                foreach (XmlElement run in Elements(para, "TextRuns", "TextRun"))
                {
                    XmlElement v = Child(run, "Value");
                    XmlElement fmt = Descendant(Child(run, "Style"), "Format");
                    object val = v != null ? Expr.Evaluate(v.InnerText, c) : null;
                    s += fmt != null && fmt.InnerText.Length > 0 && !fmt.InnerText.StartsWith("=") ? Expr.Format(val, fmt.InnerText) : Expr.ToText(val);
                    StyleOf(Child(run, "Style"), ref size, ref bold);
                }
                paragraphs.Add(s);
            }
            XmlElement value = Child(tb, "Value"); // RDL 2005
            if (value != null) paragraphs.Add(Expr.ToText(Expr.Evaluate(value.InnerText, c)));
            StyleOf(Child(tb, "Style"), ref size, ref bold);
            return string.Join("\n", paragraphs.ToArray());
        }

        private static void StyleOf(XmlElement style, ref double size, ref bool bold)
        {
            if (style == null) return;
            XmlElement fs = Child(style, "FontSize"), fw = Child(style, "FontWeight");
            if (fs != null && !fs.InnerText.StartsWith("=")) size = Size(fs, size);
            if (fw != null && fw.InnerText.IndexOf("Bold", StringComparison.OrdinalIgnoreCase) >= 0) bold = true;
        }

        private void LayoutTextbox(XmlElement tb, double x, double w, double h, EvalContext c, bool fixedBand)
        {
            double size; bool bold;
            string text = TextOf(tb, c, out size, out bold);
            XmlElement canGrow = Child(tb, "CanGrow");
            bool grow = canGrow != null && canGrow.InnerText.Trim().ToLowerInvariant() == "true";
            double lineH = size * 1.2;
            List<string> lines = Wrap(text, w - 4, size, bold);
            int maxLines = grow ? int.MaxValue : Math.Max(1, (int)Math.Floor((h + 0.5) / lineH));
            if (lines.Count > maxLines) lines = lines.GetRange(0, maxLines);
            double needed = Math.Max(h, lines.Count * lineH);
            if (needed <= Bottom - Top) Advance(needed, fixedBand);
            double start = y; int startPage = page;
            foreach (string line in lines)
            {
                Advance(lineH, fixedBand);
                if (line.Length > 0)
                    pages[page].Ops.Add(new PageOp { X = x + 2, Y = y, W = w, H = lineH, Text = line, FontSize = size, Bold = bold });
                y += lineH;
            }
            if (page == startPage && y < start + h) y = start + h;
        }

        internal static double CharWidth(char ch, double size, bool bold)
        {
            double f = "il.,;:'|!".IndexOf(ch) >= 0 ? 0.28 : "mwMW".IndexOf(ch) >= 0 ? 0.85 : char.IsUpper(ch) ? 0.66 : ch == ' ' ? 0.28 : 0.53;
            return f * size * (bold ? 1.06 : 1.0);
        }

        internal static double TextWidth(string s, double size, bool bold)
        {
            double w = 0;
            foreach (char ch in s) w += CharWidth(ch, size, bold);
            return w;
        }

        private static List<string> Wrap(string text, double width, double size, bool bold)
        {
            List<string> lines = new List<string>();
            foreach (string para in text.Replace("\r\n", "\n").Replace('\r', '\n').Split('\n'))
            {
                string line = string.Empty;
                foreach (string word in para.Split(' '))
                {
                    string candidate = line.Length == 0 ? word : line + " " + word;
                    if (TextWidth(candidate, size, bold) <= width || line.Length == 0)
                    {
                        line = candidate;
                        // a single word longer than the box is cut into pieces
                        while (TextWidth(line, size, bold) > width && line.Length > 1)
                        {
                            int k = line.Length - 1;
                            while (k > 1 && TextWidth(line.Substring(0, k), size, bold) > width) k--;
                            lines.Add(line.Substring(0, k));
                            line = line.Substring(k);
                        }
                    }
                    else { lines.Add(line); line = word; }
                }
                lines.Add(line);
            }
            return lines;
        }

        // ---------- image ----------
        private void LayoutImage(XmlElement img, double x, double w, double h, EvalContext c, bool fixedBand)
        {
            byte[] data = null;
            string source = Child(img, "Source") != null ? Child(img, "Source").InnerText.Trim() : "Embedded";
            object value = Child(img, "Value") != null ? Expr.Evaluate(Child(img, "Value").InnerText, c) : null;
            switch (source)
            {
                case "Embedded":
                    {
                        string name = Expr.ToText(value);
                        foreach (XmlElement e in Elements(xml.DocumentElement, "EmbeddedImages", "EmbeddedImage"))
                            if (e.GetAttribute("Name") == name && Child(e, "ImageData") != null)
                            {
                                try { data = Convert.FromBase64String(Child(e, "ImageData").InnerText.Trim()); } catch (FormatException) { }
                            }
                        break;
                    }
                case "External":
                    if (report.EnableExternalImages)
                    {
                        string path = Expr.ToText(value);
                        if (path.StartsWith("file://", StringComparison.OrdinalIgnoreCase)) path = path.Substring(7);
                        if (File.Exists(path)) data = File.ReadAllBytes(path);
                    }
                    break;
                case "Database":
                    data = value as byte[];
                    break;
            }
            if (!fixedBand && h <= Bottom - Top) Advance(h, false);
            if (data != null && data.Length > 0)
                pages[page].Ops.Add(new PageOp { X = x, Y = y, W = w, H = h, Image = data });
            y += h;
        }

        // ---------- subreport ----------
        private void LayoutSubreport(XmlElement sr, double x, double w, EvalContext c)
        {
            string name = Child(sr, "ReportName") != null ? Child(sr, "ReportName").InnerText.Trim() : string.Empty;
            List<ReportParameterInfo> ps = new List<ReportParameterInfo>();
            foreach (XmlElement p in Elements(sr, "Parameters", "Parameter"))
            {
                XmlElement v = Child(p, "Value");
                ps.Add(new ReportParameterInfo(p.GetAttribute("Name"), new List<string> { Expr.ToText(v != null ? Expr.Evaluate(v.InnerText, c) : null) }));
            }
            string definition;
            if (!report.SubreportDefinitions.TryGetValue(name, out definition))
            {
                Advance(12, false);
                pages[page].Ops.Add(new PageOp { X = x, Y = y, W = w, H = 12, Text = "Error: Subreport could not be shown.", FontSize = 9 });
                y += 12;
                return;
            }
            SubreportProcessingEventArgs e = report.RaiseSubreportProcessing(name, ps);
            ReportDocument sub = new ReportDocument(report, definition, e.DataSources, ps, root);
            sub.pageW = pageW; sub.pageH = pageH; sub.marginL = marginL; sub.marginR = marginR; sub.marginT = marginT; sub.marginB = marginB;
            sub.headerH = headerH; sub.footerH = footerH;
            sub.page = page; sub.y = y;
            XmlElement body = Descendant(sub.xml.DocumentElement, "Body");
            EvalContext sc = new EvalContext { Doc = sub, Scope = sub.DefaultScope() };
            if (body != null) sub.LayoutItems(Child(body, "ReportItems"), x, w, sc);
            page = sub.page; y = sub.y;
        }

        // ---------- tablix ----------
        private void LayoutTablix(XmlElement tx, double x, double w, EvalContext c, bool fixedBand)
        {
            string dsName = Child(tx, "DataSetName") != null ? Child(tx, "DataSetName").InnerText : null;
            List<DataRow> rows = dsName != null ? Rows(dsName) : c.Scope;
            rows = Filter(tx, rows, c);

            List<double> widths = new List<double>();
            foreach (XmlElement col in Descendants(tx, "TablixColumn")) widths.Add(Size(Child(col, "Width"), 50));
            foreach (XmlElement col in Descendants(tx, "TableColumn")) widths.Add(Size(Child(col, "Width"), 50));

            XmlElement body = Child(tx, "TablixBody");
            if (body == null) { LayoutTable2005(tx, x, widths, rows, c, fixedBand); return; }

            List<XmlElement> rowEls = new List<XmlElement>(Elements(body, "TablixRows", "TablixRow"));
            List<bool> dynamic = new List<bool>();
            XmlElement hier = Child(tx, "TablixRowHierarchy");
            if (hier != null) Leaves(Child(hier, "TablixMembers"), false, dynamic);
            for (int i = 0; i < rowEls.Count; i++)
            {
                bool dyn = i < dynamic.Count ? dynamic[i] : false;
                if (dyn)
                {
                    foreach (DataRow r in rows) LayoutRow(rowEls[i], x, widths, c.With(r, rows), fixedBand);
                }
                else LayoutRow(rowEls[i], x, widths, c.With(null, rows), fixedBand);
            }
        }

        private static void Leaves(XmlElement members, bool inGroup, List<bool> result)
        {
            if (members == null) return;
            foreach (XmlNode n in members.ChildNodes)
            {
                XmlElement m = n as XmlElement;
                if (m == null || m.LocalName != "TablixMember") continue;
                bool g = inGroup || Child(m, "Group") != null;
                XmlElement sub = Child(m, "TablixMembers");
                if (sub != null) Leaves(sub, g, result); else result.Add(g);
            }
        }

        private void LayoutRow(XmlElement row, double x, List<double> widths, EvalContext c, bool fixedBand)
        {
            double h = Size(Child(row, "Height"), 12);
            if (!fixedBand && h <= Bottom - Top) Advance(h, false);
            int startPage = page; double startY = y;
            int endPage = page; double endY = y + h;
            double cx = x;
            int col = 0;
            foreach (XmlElement cell in Elements(row, "TablixCells", "TablixCell"))
            {
                int span = 1;
                XmlElement cc = Child(cell, "CellContents");
                if (cc != null && Child(cc, "ColSpan") != null) span = int.Parse(Child(cc, "ColSpan").InnerText, CultureInfo.InvariantCulture);
                double cw = 0;
                for (int k = 0; k < span && col + k < widths.Count; k++) cw += widths[col + k];
                if (cc != null)
                {
                    foreach (XmlNode n in cc.ChildNodes)
                    {
                        XmlElement item = n as XmlElement;
                        if (item == null || item.LocalName == "ColSpan" || item.LocalName == "RowSpan") continue;
                        page = startPage; y = startY;
                        LayoutItem(item, cx, cw, c, fixedBand);
                        if (page > endPage || (page == endPage && y > endY)) { endPage = page; endY = y; }
                    }
                }
                cx += cw; col += span;
            }
            page = endPage; y = endY;
        }

        private void LayoutTable2005(XmlElement tx, double x, List<double> widths, List<DataRow> rows, EvalContext c, bool fixedBand)
        {
            foreach (string part in new[] { "Header", "Details", "Footer" })
            {
                XmlElement p = Child(tx, part);
                if (p == null) continue;
                foreach (XmlElement row in Elements(p, "TableRows", "TableRow"))
                {
                    if (part == "Details") foreach (DataRow r in rows) LayoutRow2005(row, x, widths, c.With(r, rows), fixedBand);
                    else LayoutRow2005(row, x, widths, c.With(null, rows), fixedBand);
                }
            }
        }

        private void LayoutRow2005(XmlElement row, double x, List<double> widths, EvalContext c, bool fixedBand)
        {
            double h = Size(Child(row, "Height"), 12);
            if (!fixedBand) Advance(h, false);
            int startPage = page; double startY = y, endY = y + h; int endPage = page;
            double cx = x; int col = 0;
            foreach (XmlElement cell in Elements(row, "TableCells", "TableCell"))
            {
                double cw = col < widths.Count ? widths[col] : 50;
                foreach (XmlElement item in Elements(cell, "ReportItems", null))
                {
                    page = startPage; y = startY;
                    LayoutItem(item, cx, cw, c, fixedBand);
                    if (page > endPage || (page == endPage && y > endY)) { endPage = page; endY = y; }
                }
                cx += cw; col++;
            }
            page = endPage; y = endY;
        }

        private List<DataRow> Filter(XmlElement tx, List<DataRow> rows, EvalContext c)
        {
            XmlElement filters = Child(tx, "Filters");
            if (filters == null) return rows;
            List<DataRow> result = new List<DataRow>();
            foreach (DataRow r in rows)
            {
                bool keep = true;
                EvalContext rc = c.With(r, rows);
                foreach (XmlElement f in Elements(filters, null, "Filter"))
                {
                    object left = Expr.Evaluate(Child(f, "FilterExpression").InnerText, rc);
                    string op = Child(f, "Operator") != null ? Child(f, "Operator").InnerText : "Equal";
                    List<object> values = new List<object>();
                    foreach (XmlElement v in Descendants(f, "FilterValue")) values.Add(Expr.Evaluate(v.InnerText, rc));
                    object right = values.Count > 0 ? values[0] : null;
                    switch (op)
                    {
                        case "Equal": keep &= (bool)Expr.Compare("=", left, right); break;
                        case "NotEqual": keep &= (bool)Expr.Compare("<>", left, right); break;
                        case "GreaterThan": keep &= (bool)Expr.Compare(">", left, right); break;
                        case "GreaterThanOrEqual": keep &= (bool)Expr.Compare(">=", left, right); break;
                        case "LessThan": keep &= (bool)Expr.Compare("<", left, right); break;
                        case "LessThanOrEqual": keep &= (bool)Expr.Compare("<=", left, right); break;
                        case "In":
                            {
                                bool any = false;
                                foreach (object v in values) any |= (bool)Expr.Compare("=", left, v);
                                keep &= any; break;
                            }
                        case "Like": keep &= Expr.ToText(left).IndexOf(Expr.ToText(right).Replace("*", ""), StringComparison.OrdinalIgnoreCase) >= 0; break;
                    }
                }
                if (keep) result.Add(r);
            }
            return result;
        }

        // ---------- XML and sizes ----------
        internal static XmlElement Child(XmlElement e, string name)
        {
            if (e == null) return null;
            foreach (XmlNode n in e.ChildNodes)
                if (n is XmlElement && n.LocalName == name) return (XmlElement)n;
            return null;
        }

        internal static IEnumerable<XmlElement> Elements(XmlElement e, string container, string name)
        {
            XmlElement c = container == null ? e : Child(e, container);
            if (c == null) yield break;
            foreach (XmlNode n in c.ChildNodes)
                if (n is XmlElement && (name == null || n.LocalName == name)) yield return (XmlElement)n;
        }

        internal static XmlElement Descendant(XmlElement e, string name)
        {
            if (e == null) return null;
            foreach (XmlNode n in e.GetElementsByTagName("*"))
                if (n.LocalName == name) return (XmlElement)n;
            return null;
        }

        internal static IEnumerable<XmlElement> Descendants(XmlElement e, string name)
        {
            foreach (XmlNode n in e.GetElementsByTagName("*"))
                if (n.LocalName == name) yield return (XmlElement)n;
        }

        internal static double Cm(double cm) { return cm * 72 / 2.54; }

        internal static double Size(XmlElement e, double fallback)
        {
            if (e == null) return fallback;
            string s = e.InnerText.Trim().ToLowerInvariant();
            double f;
            string unit = s.Length > 2 ? s.Substring(s.Length - 2) : string.Empty;
            string num = s.Length > 2 ? s.Substring(0, s.Length - 2) : s;
            if (!double.TryParse(num, NumberStyles.Float, CultureInfo.InvariantCulture, out f)) return fallback;
            switch (unit)
            {
                case "cm": return Cm(f);
                case "mm": return Cm(f / 10);
                case "in": return f * 72;
                case "pt": return f;
                case "pc": return f * 12;
                default: return fallback;
            }
        }
    }
}
