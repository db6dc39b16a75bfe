// Stand-in for Microsoft.Reporting.WinForms: the evaluator of report expressions ("=Fields!X.Value & ...").
// It knows the fields, parameters and globals, literals, operators and the common functions and aggregates.
// The report's own code block is not compiled: a call of Code.X yields its first argument.
using System;
using System.Collections.Generic;
using System.Data;
using System.Globalization;
using System.Text;

namespace Microsoft.Reporting.WinForms
{
    internal class EvalContext
    {
        public ReportDocument Doc;
        public DataRow Row;
        public List<DataRow> Scope;
        public int PageNumber, TotalPages;

        public EvalContext With(DataRow row, List<DataRow> scope)
        {
            EvalContext c = (EvalContext)MemberwiseClone();
            c.Row = row; c.Scope = scope;
            return c;
        }
    }

    internal abstract class Node { public abstract object Eval(EvalContext c); }

    internal class ConstNode : Node
    {
        public object Value;
        public ConstNode(object v) { Value = v; }
        public override object Eval(EvalContext c) { return Value; }
    }

    internal class PathNode : Node
    {
        public string[] Parts; // e.g. Fields, X, Value
        public string Kind;
        public PathNode(string kind, string[] parts) { Kind = kind; Parts = parts; }
        public override object Eval(EvalContext c)
        {
            switch (Kind)
            {
                case "fields":
                    {
                        DataRow r = c.Row;
                        if (r == null && c.Scope != null && c.Scope.Count > 0) r = c.Scope[0];
                        if (r == null) return null;
                        string col = c.Doc.ColumnOf(r.Table, Parts[1]);
                        if (col == null || !r.Table.Columns.Contains(col)) return null;
                        object v = r[col];
                        return v == DBNull.Value ? null : v;
                    }
                case "parameters":
                    return c.Doc.Parameter(Parts[1]);
                case "globals":
                    switch (Parts[1].ToLowerInvariant())
                    {
                        case "pagenumber": return (double)c.PageNumber;
                        case "totalpages": return (double)c.TotalPages;
                        case "executiontime": return DateTime.Now;
                        case "reportname": return c.Doc.Name;
                        default: return null;
                    }
                default:
                    return null;
            }
        }
    }

    internal class UnaryNode : Node
    {
        public string Op; public Node A;
        public override object Eval(EvalContext c)
        {
            object a = A.Eval(c);
            if (Op == "-") return -Expr.ToDouble(a);
            return !Expr.ToBool(a);
        }
    }

    internal class BinaryNode : Node
    {
        public string Op; public Node A, B;
        public override object Eval(EvalContext c)
        {
            object a = A.Eval(c);
            switch (Op)
            {
                case "andalso": return Expr.ToBool(a) && Expr.ToBool(B.Eval(c));
                case "orelse": return Expr.ToBool(a) || Expr.ToBool(B.Eval(c));
            }
            object b = B.Eval(c);
            switch (Op)
            {
                case "&": return Expr.ToText(a) + Expr.ToText(b);
                case "+":
                    if (a is string || b is string) return Expr.ToText(a) + Expr.ToText(b);
                    return Expr.ToDouble(a) + Expr.ToDouble(b);
                case "-": return Expr.ToDouble(a) - Expr.ToDouble(b);
                case "*": return Expr.ToDouble(a) * Expr.ToDouble(b);
                case "/": return Expr.ToDouble(a) / Expr.ToDouble(b);
                case "and": return Expr.ToBool(a) && Expr.ToBool(b);
                case "or": return Expr.ToBool(a) || Expr.ToBool(b);
                default: return Expr.Compare(Op, a, b);
            }
        }
    }

    internal class CallNode : Node
    {
        public string Name; public List<Node> Args = new List<Node>();
        public Node Target; // member call on a value, e.g. x.ToString("0.0")

        private object Arg(EvalContext c, int i) { return i < Args.Count ? Args[i].Eval(c) : null; }

        private List<object> Over(EvalContext c)
        {
            List<object> l = new List<object>();
            if (c.Scope == null) return l;
            foreach (DataRow r in c.Scope) l.Add(Args[0].Eval(c.With(r, c.Scope)));
            return l;
        }

        public override object Eval(EvalContext c)
        {
            if (Target != null)
            {
                object t = Target.Eval(c);
                switch (Name.ToLowerInvariant())
                {
                    case "tostring": return Args.Count > 0 ? Expr.Format(t, Expr.ToText(Arg(c, 0))) : Expr.ToText(t);
                    case "trim": return Expr.ToText(t).Trim();
                    case "toupper": return Expr.ToText(t).ToUpperInvariant();
                    case "tolower": return Expr.ToText(t).ToLowerInvariant();
                    case "length": return (double)Expr.ToText(t).Length;
                    default: return t;
                }
            }
            string n = Name.ToLowerInvariant();
            if (n.StartsWith("code.")) return Arg(c, 0);
            switch (n)
            {
                case "iif": return Expr.ToBool(Arg(c, 0)) ? Arg(c, 1) : Arg(c, 2);
                case "first":
                    if (c.Scope == null || c.Scope.Count == 0) return null;
                    return Args[0].Eval(c.With(c.Scope[0], c.Scope));
                case "last":
                    if (c.Scope == null || c.Scope.Count == 0) return null;
                    return Args[0].Eval(c.With(c.Scope[c.Scope.Count - 1], c.Scope));
                case "sum": { double s = 0; foreach (object o in Over(c)) s += Expr.ToDouble(o); return s; }
                case "max": { double? m = null; foreach (object o in Over(c)) if (o != null) m = Math.Max(m ?? double.MinValue, Expr.ToDouble(o)); return m; }
                case "min": { double? m = null; foreach (object o in Over(c)) if (o != null) m = Math.Min(m ?? double.MaxValue, Expr.ToDouble(o)); return m; }
                case "avg": { List<object> l = Over(c); double s = 0; foreach (object o in l) s += Expr.ToDouble(o); return l.Count == 0 ? 0 : s / l.Count; }
                case "count": { int k = 0; foreach (object o in Over(c)) if (o != null) k++; return (double)k; }
                case "countrows": return (double)(c.Scope == null ? 0 : c.Scope.Count);
                case "rownumber": return (double)(c.Scope == null || c.Row == null ? 0 : c.Scope.IndexOf(c.Row) + 1);
                case "format": return Expr.Format(Arg(c, 0), Expr.ToText(Arg(c, 1)));
                case "formatdatetime":
                    {
                        object v = Arg(c, 0);
                        if (v == null) return string.Empty;
                        DateTime d = v is DateTime ? (DateTime)v : DateTime.Parse(Expr.ToText(v), CultureInfo.CurrentCulture);
                        string f = Expr.ToText(Arg(c, 1)).ToLowerInvariant();
                        if (f == "shortdate" || f == "2") return d.ToShortDateString();
                        if (f == "longdate" || f == "1") return d.ToLongDateString();
                        if (f == "shorttime" || f == "4") return d.ToString("HH:mm");
                        if (f == "longtime" || f == "3") return d.ToLongTimeString();
                        return d.ToString(CultureInfo.CurrentCulture);
                    }
                case "formatnumber": return Expr.ToDouble(Arg(c, 0)).ToString("N" + (Args.Count > 1 ? (int)Expr.ToDouble(Arg(c, 1)) : 2), CultureInfo.CurrentCulture);
                case "cstr": case "tostring": return Expr.ToText(Arg(c, 0));
                case "cint": case "clng": return Math.Round(Expr.ToDouble(Arg(c, 0)));
                case "cdbl": case "cdec": case "val": return Expr.ToDouble(Arg(c, 0));
                case "cbool": return Expr.ToBool(Arg(c, 0));
                case "cdate": { object v = Arg(c, 0); return v is DateTime ? v : DateTime.Parse(Expr.ToText(v), CultureInfo.CurrentCulture); }
                case "len": return (double)Expr.ToText(Arg(c, 0)).Length;
                case "trim": return Expr.ToText(Arg(c, 0)).Trim();
                case "ucase": return Expr.ToText(Arg(c, 0)).ToUpperInvariant();
                case "lcase": return Expr.ToText(Arg(c, 0)).ToLowerInvariant();
                case "left": { string s = Expr.ToText(Arg(c, 0)); int k = (int)Expr.ToDouble(Arg(c, 1)); return s.Substring(0, Math.Min(k, s.Length)); }
                case "right": { string s = Expr.ToText(Arg(c, 0)); int k = (int)Expr.ToDouble(Arg(c, 1)); return s.Substring(Math.Max(0, s.Length - k)); }
                case "replace": return Expr.ToText(Arg(c, 0)).Replace(Expr.ToText(Arg(c, 1)), Expr.ToText(Arg(c, 2)));
                case "isnothing": { object v = Arg(c, 0); return v == null || (v is string && (string)v == string.Empty && false); }
                case "now": return DateTime.Now;
                case "today": return DateTime.Today;
                case "chr": return ((char)(int)Expr.ToDouble(Arg(c, 0))).ToString();
                default: return Arg(c, 0);
            }
        }
    }

    internal static class Expr
    {
        private static readonly Dictionary<string, Node> cache = new Dictionary<string, Node>();

        public static object Evaluate(string text, EvalContext c)
        {
            if (text == null) return null;
            string t = text.Trim();
            if (!t.StartsWith("=")) return text;
            Node n;
            if (!cache.TryGetValue(t, out n))
            {
                try { n = new Parser(t.Substring(1)).ParseAll(); }
                catch (Exception) { n = new ConstNode("#Error"); }
                cache[t] = n;
            }
            try { return n.Eval(c); }
            catch (Exception) { return "#Error"; }
        }

        public static string ToText(object v)
        {
            if (v == null || v == DBNull.Value) return string.Empty;
            if (v is bool) return (bool)v ? "True" : "False";
            if (v is double) return ((double)v).ToString(CultureInfo.CurrentCulture);
            if (v is DateTime) return ((DateTime)v).ToString(CultureInfo.CurrentCulture);
            if (v is byte[]) return string.Empty;
            return Convert.ToString(v, CultureInfo.CurrentCulture);
        }

        public static double ToDouble(object v)
        {
            if (v == null || v == DBNull.Value) return 0;
            if (v is bool) return (bool)v ? -1 : 0;
            if (v is string)
            {
                double d;
                if (double.TryParse((string)v, NumberStyles.Any, CultureInfo.CurrentCulture, out d)) return d;
                if (double.TryParse((string)v, NumberStyles.Any, CultureInfo.InvariantCulture, out d)) return d;
                return 0;
            }
            if (v is DateTime) return ((DateTime)v).ToOADate();
            return Convert.ToDouble(v, CultureInfo.InvariantCulture);
        }

        public static bool ToBool(object v)
        {
            if (v == null || v == DBNull.Value) return false;
            if (v is bool) return (bool)v;
            if (v is string)
            {
                string s = ((string)v).Trim();
                bool b;
                if (bool.TryParse(s, out b)) return b;
                double d;
                if (double.TryParse(s, NumberStyles.Any, CultureInfo.InvariantCulture, out d)) return d != 0;
                return false;
            }
            return ToDouble(v) != 0;
        }

        public static string Format(object v, string fmt)
        {
            if (v == null) return string.Empty;
            if (string.IsNullOrEmpty(fmt)) return ToText(v);
            if (v is DateTime) return ((DateTime)v).ToString(fmt, CultureInfo.CurrentCulture);
            if (v is string)
            {
                DateTime d; double x;
                if (double.TryParse((string)v, NumberStyles.Any, CultureInfo.CurrentCulture, out x)) return x.ToString(fmt, CultureInfo.CurrentCulture);
                if (DateTime.TryParse((string)v, CultureInfo.CurrentCulture, DateTimeStyles.None, out d)) return d.ToString(fmt, CultureInfo.CurrentCulture);
                return (string)v;
            }
            IFormattable f = v as IFormattable;
            return f != null ? f.ToString(fmt, CultureInfo.CurrentCulture) : ToText(v);
        }

        public static object Compare(string op, object a, object b)
        {
            int r;
            bool numeric = (a is double || a is int || a is long || a is decimal || a is bool || b is double || b is int || b is long || b is decimal || b is bool)
                           && !(a is string && b is string);
            if (a is DateTime && b is DateTime) r = ((DateTime)a).CompareTo((DateTime)b);
            else if (numeric) r = ToDouble(a).CompareTo(ToDouble(b));
            else r = string.Compare(ToText(a), ToText(b), StringComparison.CurrentCulture);
            switch (op)
            {
                case "=": return r == 0;
                case "<>": return r != 0;
                case "<": return r < 0;
                case ">": return r > 0;
                case "<=": return r <= 0;
                case ">=": return r >= 0;
            }
            return false;
        }
    }

    internal class Parser
    {
        private readonly List<string> tokens = new List<string>();
        private int pos;

        public Parser(string s)
        {
            int i = 0;
            while (i < s.Length)
            {
                char ch = s[i];
                if (char.IsWhiteSpace(ch) || ch == '_' && i + 1 < s.Length && (s[i + 1] == '\r' || s[i + 1] == '\n')) { i++; continue; }
                if (ch == '"')
                {
                    StringBuilder sb = new StringBuilder("\"");
                    i++;
                    while (i < s.Length)
                    {
                        if (s[i] == '"') { if (i + 1 < s.Length && s[i + 1] == '"') { sb.Append('"'); i += 2; continue; } i++; break; }
                        sb.Append(s[i++]);
                    }
                    tokens.Add(sb.ToString());
                    continue;
                }
                if (char.IsDigit(ch))
                {
                    int st = i;
                    while (i < s.Length && (char.IsDigit(s[i]) || s[i] == '.')) i++;
                    tokens.Add(s.Substring(st, i - st));
                    continue;
                }
                if (char.IsLetter(ch) || ch == '_')
                {
                    int st = i;
                    while (i < s.Length && (char.IsLetterOrDigit(s[i]) || s[i] == '_' || ((s[i] == '!' || s[i] == '.') && i + 1 < s.Length && (char.IsLetter(s[i + 1]) || s[i + 1] == '_')))) i++;
                    tokens.Add(s.Substring(st, i - st));
                    continue;
                }
                if (i + 1 < s.Length)
                {
                    string two = s.Substring(i, 2);
                    if (two == "<>" || two == "<=" || two == ">=") { tokens.Add(two); i += 2; continue; }
                }
                tokens.Add(ch.ToString());
                i++;
            }
        }

        private string Peek { get { return pos < tokens.Count ? tokens[pos] : null; } }
        private string PeekLower { get { return Peek == null ? null : Peek.ToLowerInvariant(); } }
        private string Next() { return tokens[pos++]; }

        public Node ParseAll() { Node n = ParseOr(); return n; }

        private Node ParseOr()
        {
            Node a = ParseAnd();
            while (PeekLower == "or" || PeekLower == "orelse" || PeekLower == "xor")
            {
                string op = Next().ToLowerInvariant();
                a = new BinaryNode { Op = op == "xor" ? "<>" : op, A = a, B = ParseAnd() };
            }
            return a;
        }

        private Node ParseAnd()
        {
            Node a = ParseNot();
            while (PeekLower == "and" || PeekLower == "andalso")
                a = new BinaryNode { Op = Next().ToLowerInvariant(), A = a, B = ParseNot() };
            return a;
        }

        private Node ParseNot()
        {
            if (PeekLower == "not") { Next(); return new UnaryNode { Op = "not", A = ParseNot() }; }
            return ParseCompare();
        }

        private Node ParseCompare()
        {
            Node a = ParseConcat();
            while (Peek == "=" || Peek == "<>" || Peek == "<" || Peek == ">" || Peek == "<=" || Peek == ">=")
                a = new BinaryNode { Op = Next(), A = a, B = ParseConcat() };
            return a;
        }

        private Node ParseConcat()
        {
            Node a = ParseAdd();
            while (Peek == "&") { Next(); a = new BinaryNode { Op = "&", A = a, B = ParseAdd() }; }
            return a;
        }

        private Node ParseAdd()
        {
            Node a = ParseMul();
            while (Peek == "+" || Peek == "-") a = new BinaryNode { Op = Next(), A = a, B = ParseMul() };
            return a;
        }

        private Node ParseMul()
        {
            Node a = ParseUnary();
            while (Peek == "*" || Peek == "/") a = new BinaryNode { Op = Next(), A = a, B = ParseUnary() };
            return a;
        }

        private Node ParseUnary()
        {
            if (Peek == "-") { Next(); return new UnaryNode { Op = "-", A = ParseUnary() }; }
            if (Peek == "+") { Next(); return ParseUnary(); }
            return ParsePostfix(ParsePrimary());
        }

        private Node ParsePostfix(Node n)
        {
            // .Member(...) after a call or a bracket, e.g. Now().ToString("yyyy")
            while (Peek == ".")
            {
                Next();
                CallNode c = new CallNode { Name = Next(), Target = n };
                if (Peek == "(") ParseArgs(c);
                n = c;
            }
            return n;
        }

        private void ParseArgs(CallNode c)
        {
            Next(); // (
            if (Peek == ")") { Next(); return; }
            while (true)
            {
                c.Args.Add(ParseOr());
                if (Peek == ",") { Next(); continue; }
                if (Peek == ")") Next();
                break;
            }
        }

        private Node ParsePrimary()
        {
            string t = Next();
            if (t == "(") { Node n = ParseOr(); if (Peek == ")") Next(); return n; }
            if (t.StartsWith("\"")) return new ConstNode(t.Substring(1));
            if (char.IsDigit(t[0])) return new ConstNode(double.Parse(t, CultureInfo.InvariantCulture));
            string lower = t.ToLowerInvariant();
            switch (lower)
            {
                case "true": return new ConstNode(true);
                case "false": return new ConstNode(false);
                case "nothing": return new ConstNode(null);
                case "vbcrlf": case "vbnewline": case "environment.newline": return new ConstNode("\r\n");
                case "vbtab": return new ConstNode("\t");
            }
            if (lower.StartsWith("dateformat.")) return new ConstNode(t.Substring(11));
            string[] bang = t.Split('!');
            if (bang.Length > 1)
            {
                string kind = bang[0].ToLowerInvariant();
                string[] rest = bang[1].Split('.');
                Node p = new PathNode(kind, new[] { bang[0], rest[0] });
                // member after .Value, e.g. Fields!X.Value.ToString
                if (rest.Length > 2)
                {
                    CallNode c = new CallNode { Name = rest[rest.Length - 1], Target = p };
                    if (Peek == "(") ParseArgs(c);
                    return c;
                }
                return p;
            }
            int dot = t.LastIndexOf('.');
            if (dot > 0 && !lower.StartsWith("code."))
            {
                // e.g. Now.ToString
                CallNode inner = new CallNode { Name = t.Substring(0, dot) };
                CallNode c = new CallNode { Name = t.Substring(dot + 1), Target = inner };
                if (Peek == "(") ParseArgs(c);
                return c;
            }
            CallNode call = new CallNode { Name = t };
            if (Peek == "(") ParseArgs(call);
            return call;
        }
    }
}
