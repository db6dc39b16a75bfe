// Stand-in for Microsoft.Reporting.WinForms (the report viewer, not to be had here): a plain ReportViewer control
// and a LocalReport that renders its report definition (.rdlc) with the data sources handed to it,
// as PDF or as JPEG pages. Only the members the TripCon report programs call.
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.IO;
using System.Text;
using System.Windows.Forms;

namespace Microsoft.Reporting.WinForms
{
    public delegate Stream CreateStreamCallback(string name, string extension, Encoding encoding, string mimeType, bool willSeek);

    public class ReportViewer : Control
    {
        public ReportViewer() { LocalReport = new LocalReport(); }
        public LocalReport LocalReport { get; private set; }
        public bool ShowDocumentMapButton { get; set; }
        public bool ShowFindControls { get; set; }
        public event CancelEventHandler ReportRefresh;
    }

    public class ReportDataSource
    {
        public ReportDataSource() { }
        public ReportDataSource(string name, object value) { Name = name; Value = value; }
        public string Name { get; set; }
        public object Value { get; set; }
    }

    public class ReportDataSourceCollection : Collection<ReportDataSource>
    {
        public ReportDataSource this[string name]
        {
            get
            {
                foreach (ReportDataSource ds in this)
                    if (string.Equals(ds.Name, name, StringComparison.OrdinalIgnoreCase)) return ds;
                return null;
            }
        }
    }

    public class ReportParameter
    {
        public ReportParameter() { Values = new List<string>(); }
        public ReportParameter(string name, string value) : this() { Name = name; Values.Add(value); }
        public string Name { get; set; }
        public List<string> Values { get; private set; }
    }

    public class ReportParameterInfo
    {
        internal ReportParameterInfo(string name, IList<string> values) { Name = name; Values = values; }
        public string Name { get; private set; }
        public IList<string> Values { get; private set; }
    }

    public class ReportParameterInfoCollection : ReadOnlyCollection<ReportParameterInfo>
    {
        internal ReportParameterInfoCollection(IList<ReportParameterInfo> list) : base(list) { }
        public ReportParameterInfo this[string name]
        {
            get
            {
                foreach (ReportParameterInfo p in this)
                    if (string.Equals(p.Name, name, StringComparison.OrdinalIgnoreCase)) return p;
                return null;
            }
        }
    }

    public class SubreportProcessingEventArgs : EventArgs
    {
        internal SubreportProcessingEventArgs(string reportPath, ReportParameterInfoCollection parameters)
        {
            ReportPath = reportPath; Parameters = parameters; DataSources = new ReportDataSourceCollection();
        }
        public string ReportPath { get; private set; }
        public ReportParameterInfoCollection Parameters { get; private set; }
        public ReportDataSourceCollection DataSources { get; private set; }
    }

    public delegate void SubreportProcessingEventHandler(object sender, SubreportProcessingEventArgs e);

    public sealed class Warning
    {
        internal Warning(string message) { Message = message; }
        public string Message { get; private set; }
    }

    public class LocalProcessingException : Exception
    {
        public LocalProcessingException(string message, Exception inner) : base(message, inner) { }
    }

    public class LocalReport
    {
        internal string Definition;
        internal readonly Dictionary<string, string> SubreportDefinitions = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
        internal readonly Dictionary<string, List<string>> ParameterValues = new Dictionary<string, List<string>>(StringComparer.OrdinalIgnoreCase);

        public LocalReport() { DataSources = new ReportDataSourceCollection(); ReportEmbeddedResource = string.Empty; }

        public ReportDataSourceCollection DataSources { get; private set; }
        public string ReportEmbeddedResource { get; set; }
        public string DisplayName { get; set; }
        public bool EnableExternalImages { get; set; }
        public event SubreportProcessingEventHandler SubreportProcessing;

        public void LoadReportDefinition(TextReader definition) { Definition = definition.ReadToEnd(); }

        public void LoadSubreportDefinition(string reportName, TextReader definition)
        {
            SubreportDefinitions[reportName] = definition.ReadToEnd();
        }

        public void SetParameters(IEnumerable<ReportParameter> parameters)
        {
            List<string> known = ReportDocument.ParameterNames(Definition);
            foreach (ReportParameter p in parameters)
            {
                if (!known.Contains(p.Name))
                {
                    string msg = string.Format("The report parameter '{0}' is not defined in the report definition.", p.Name);
                    throw new LocalProcessingException("An error occurred during local report processing.", new ArgumentException(msg));
                }
                ParameterValues[p.Name] = new List<string>(p.Values);
            }
        }

        public void SetParameters(ReportParameter parameter) { SetParameters(new[] { parameter }); }

        internal SubreportProcessingEventArgs RaiseSubreportProcessing(string reportPath, List<ReportParameterInfo> parameters)
        {
            SubreportProcessingEventArgs e = new SubreportProcessingEventArgs(reportPath, new ReportParameterInfoCollection(parameters));
            SubreportProcessingEventHandler h = SubreportProcessing;
            if (h != null) h(this, e);
            return e;
        }

        public byte[] Render(string format, string deviceInfo, out string mimeType, out string encoding,
                             out string fileNameExtension, out string[] streams, out Warning[] warnings)
        {
            encoding = null; streams = new string[0]; warnings = new Warning[0];
            List<ReportPage> pages = new ReportDocument(this).Layout();
            if (string.Equals(format, "PDF", StringComparison.OrdinalIgnoreCase))
            {
                mimeType = "application/pdf"; fileNameExtension = "pdf";
                return PdfWriter.Write(pages, DisplayName);
            }
            if (string.Equals(format, "Image", StringComparison.OrdinalIgnoreCase))
            {
                mimeType = "image/jpeg"; fileNameExtension = "jpg";
                using (MemoryStream ms = new MemoryStream())
                {
                    if (pages.Count > 0) ImageWriter.WritePage(pages[0], deviceInfo, ms);
                    return ms.ToArray();
                }
            }
            throw new LocalProcessingException("An error occurred during local report processing.",
                                               new NotSupportedException(string.Format("The rendering extension '{0}' is not supported.", format)));
        }

        public void Render(string format, string deviceInfo, CreateStreamCallback createStream, out Warning[] warnings)
        {
            warnings = new Warning[0];
            if (!string.Equals(format, "Image", StringComparison.OrdinalIgnoreCase))
                throw new LocalProcessingException("An error occurred during local report processing.",
                                                   new NotSupportedException(string.Format("The rendering extension '{0}' is not supported here.", format)));
            List<ReportPage> pages = new ReportDocument(this).Layout();
            for (int i = 0; i < pages.Count; i++)
            {
                Stream s = createStream(string.Format("{0}_{1}", DisplayName, i), "jpg", null, "image/jpeg", false);
                ImageWriter.WritePage(pages[i], deviceInfo, s);
            }
        }

        public void ReleaseSandboxAppDomain() { }
    }
}
