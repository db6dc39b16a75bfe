/*
 * Builds a fuel report for one ship as a PDF and opens it in the default viewer. Main reads
 * flag/value argument pairs into static fields, opens the database connector, loads the label
 * translations, then builds the refueling table, loads the embedded report definition with
 * translated labels and an optional local cover image, sets the parameters, and renders. The
 * translations must be loaded before any helper that calls getTranslation runs, because those
 * helpers read the shared static list. When a calling window handle was passed, that window is
 * sent a close message once rendering is done.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.IO;
using Microsoft.Reporting.WinForms;
using System.Reflection;
using System.Xml;
using OBLEVIO.DBConnector;
using static OBLEVIO.DBConnector.def;
using System.Runtime.InteropServices;

namespace FuelReport
{
    class Program
    {
        //Nachricht von WinAPI
        [DllImport("user32.dll", SetLastError = true)]
        public static extern bool PostMessage(IntPtr hWnd, uint Msg, int wParam, int lParam);

        /// <summary>
        /// Standard Windows close message, posted to the calling window once the report is
        /// produced.
        /// </summary>
        private const uint WM_CLOSE = 0x0010; //16

        #region Parameter
        /// <summary>
        /// Default start time, used when no -vondz argument is given.
        /// </summary>
        private static DateTime _VonDZ = new DateTime(2008, 04, 07, 07, 30, 00);
        private static int _ShipID = 0;
        /// <summary>
        /// Set only by -enterprise 1; it controls both external image rendering and the cover image
        /// swap.
        /// </summary>
        private static bool _Enterprise = false;
        #endregion

        //Übersetzungen
        private static List<DV_Translation> _Translations = new List<DV_Translation>();

        //Fensterhandle des aufrufenden Fensters
        private static IntPtr HWND_Sender = System.IntPtr.Zero;

        //Gerätedefinition
        private static string DeviceInfo = "<DeviceInfo>" +
              "<StartPage>0</StartPage>" +
              "</DeviceInfo>";

        //local assembly
        private static Assembly asm = System.Reflection.Assembly.GetExecutingAssembly();

        /// <summary>
        /// Stays null until Main creates it, so the data and translation helpers may only run after
        /// that point.
        /// </summary>
        private static DatabaseConnectorBase db = null;


        static void Main(string[] args)
        {
            string ConnectionString = string.Empty;
            if (args.Length > 0)
            {
                // Arguments are read as flag/value pairs, so every flag must be followed by its
                // value. Flags are matched case-insensitively; unknown flags are reported and
                // their value is skipped.
                for (int i = 0; i < args.Length; i += 2)
                {
                    string param = args[i].ToLower();
                    switch (param)
                    {
                        case "-vondz":
                            _VonDZ = args[i + 1].UtcStringToDateTime();
                            break;
                        case "-sender":
                            // A non-numeric handle becomes 0 through StrToInt, which later skips
                            // the close message.
                            HWND_Sender = new IntPtr(StrToInt(args[i + 1]));
                            break;
                        case "-shipid":
                            _ShipID = StrToInt(args[i + 1]);
                            break;
                        case "-enterprise":
                            _Enterprise = (StrToInt(args[i + 1]) == 1);
                            break;
                        case "-db":
                            ConnectionString = args[i + 1];
                            break;

                        default:
                            Console.WriteLine(string.Format("unbekannter Parameter '{0}'", param));
                            break;
                    }
                }
            }

            db = new DatabaseConnectorBase(ConnectionString);

            // Must run before getDatasetRefueling and the ship info text, which read unit and
            // caption labels from this list; if a label is missing, getTranslation returns an
            // empty string.
            _Translations = db.ReportFuelReport.loadReportTranslation("(75701,75702,75703,75704,75705,75706,75707,75708,75711,10501,10500,10600,10601)");

            ReportDataSource ds = new ReportDataSource();
            // Only the first table of the typed dataset is bound, under this name.
            ds.Name = "FuelReport"; //Name des DataSource im report
            ds.Value = getDatasetRefueling().Tables[0];

            ReportViewer ucReport;

            ucReport = new ReportViewer();
            ucReport.LocalReport.EnableExternalImages = _Enterprise;


            ucReport.LocalReport.DataSources.Add(ds);

            // The definition has to be loaded before SetParameters, since the parameters VonDZ and
            // Shipinfo are resolved against it.
            ucReport.LocalReport.LoadReportDefinition(getCustomizedReportDefinition("FuelReport.main.rdlc"));
            ucReport.LocalReport.DisplayName = "FuelReport";

            //shipinfo zusammenbauen
            DC_FuelReportShipInfo d = db.ReportFuelReport.getShipinfo(_ShipID);
            // Yields the label 75702, then the motor label 10600 for eDriveType.Motor or 10601 for
            // any other drive type, then "name - engine".
            string shipinfo = getTranslation(75702) + " ";
            shipinfo += (d.getTypeOfDrive() == eDriveType.Motor ? getTranslation(10600) : getTranslation(10601));//Elektroantrieb, Verbrennungsmotor
            shipinfo += (" " + d.getShipname() + " - " + d.getEngine());

            List<ReportParameter> parameter = new List<ReportParameter>();
            parameter.Add(new ReportParameter("VonDZ", _VonDZ.convertDateTime().ToString()));
            parameter.Add(new ReportParameter("Shipinfo", shipinfo));
            ucReport.LocalReport.SetParameters(parameter);

            //einladen
            string mimeType = string.Empty;
            string encoding = string.Empty;
            string fileNameExtension = string.Empty;
            string[] streamids = null;
            Warning[] warnings = null;

            // Renders every data row into one PDF byte array; the renderer also supplies the file
            // extension used for the file name.
            byte[] bytes = ucReport.LocalReport.Render("PDF", DeviceInfo, out mimeType, out encoding, out fileNameExtension,
                        out streamids, out warnings);

            if ((bytes != null) && (bytes.Length > 0))
            {
                // Produces a name like CrewReport_yyyyMMdd_HHmmss.pdf in the user's temp folder,
                // so two runs only collide within the same second.
                string reportname = string.Format("CrewReport_{0:yyyyMMdd_HHmmss}.{1}", DateTime.Now, fileNameExtension);
                reportname = Path.Combine(Path.GetTempPath(), reportname);
                FileInfo fi = new FileInfo(reportname);
                FileStream fs = fi.Create();
                fs.Write(bytes, 0, bytes.Length);
                fs.Close();
                fs.Dispose();

                //ins Anzeigeprogramm laden
                System.Diagnostics.Process.Start(reportname);
            }

            //Ressourcen freigeben
            IntPtr nullptr = System.IntPtr.Zero;
            // A close request is posted only when a non-zero sender handle was given; PostMessage
            // returns without waiting for the window to close.
            if (!(nullptr.Equals(HWND_Sender)))
            {
                PostMessage(HWND_Sender, WM_CLOSE, 0, 0);
            }
            // Releases the sandbox AppDomain used by the local report before the viewer is
            // disposed.
            ucReport.LocalReport.ReleaseSandboxAppDomain();
            ucReport.Dispose();

        }

        /// <summary>
        /// Reads the embedded .rdlc from this assembly and returns its modified XML as a TextReader
        /// for LoadReportDefinition. XPath queries use the 2008/01 report definition namespace
        /// under the prefix dns.
        /// </summary>
        private static TextReader getCustomizedReportDefinition(string rdlc)
        {
            XmlDocument doc = new XmlDocument();
            Stream s;
            XmlNode node;
            XmlNamespaceManager nsmgr;

            s = asm.GetManifestResourceStream(rdlc);
            doc.Load(s);
            s.Dispose();

            nsmgr = new XmlNamespaceManager(doc.NameTable);
            nsmgr.AddNamespace("dns", "http://schemas.microsoft.com/sqlserver/reporting/2008/01/reportdefinition");

            //ggf externe Bilder austauschen
            setExternalPicture(ref doc, nsmgr);

            // Each translation replaces the text of the textbox named edt_<LabelID>. Only the
            // first matching text run is changed, and labels without such a textbox are ignored.
            foreach (DV_Translation T in _Translations)
            {
                node = doc.SelectSingleNode(string.Format("//dns:Textbox[@Name='edt_{0}']/dns:Paragraphs/dns:Paragraph/dns:TextRuns/dns:TextRun/dns:Value", T.LabelID), nsmgr);
                setNodeValue(ref node, T.Label);
            }

            return new StringReader(doc.OuterXml);
        }

        /// <summary>
        /// setze den Inhalt eines Knotens
        /// </summary>
        private static void setNodeValue(ref XmlNode node, string value)
        {
            // A missing node is skipped quietly, so labels or images that are absent from the
            // definition leave it unchanged.
            if (node != null)
            {
                node.InnerText = value;
            }
        }

        /// <summary>
        /// externe Bilder durch lokale Bilder ersetzen, soweit vorhanden
        /// </summary>
        private static void setExternalPicture(ref XmlDocument doc, XmlNamespaceManager nsmgr)
        {
            if ((doc != null) &&
                (_Enterprise))
            {
                XmlNode node;

                // The cover image is looked up in a Custom folder next to the executing assembly.
                string FoundLocalImage = Path.Combine(Path.GetDirectoryName(asm.Location), "Custom\\Deckblatt.png");
                if (File.Exists(FoundLocalImage))
                {
                    FoundLocalImage = "file://" + FoundLocalImage;

                    //Source auf 'External' setzen
                    node = doc.SelectSingleNode("//dns:Body//dns:ReportItems//dns:Image[@Name='img_Deckblatt']/dns:Source", nsmgr);
                    // Both Source and Value must be changed: with Source set to External, Value is
                    // read as the file URL built above.
                    setNodeValue(ref node, "External");

                    node = doc.SelectSingleNode("//dns:Body//dns:ReportItems//dns:Image[@Name='img_Deckblatt']/dns:Value", nsmgr);
                    setNodeValue(ref node, FoundLocalImage);
                }

            }
        }

        /// <summary>
        /// Feststellung, ob ein Textstring ein gültiger Integer ist
        /// </summary>
        /// <param name="value">Eingabe</param>
        /// <returns>Ist der String kein Integer wird 0 zurück geliefert</returns>
        private static int StrToInt(string value)
        {
            int number = 0;
            // On a parse failure TryParse sets number to 0, so "abc" or an empty string gives 0.
            int.TryParse(value, out number);
            return number;
        }


        #region Datensammlung
        /// <summary>
        /// Fills the refueling table for _ShipID, one formatted row per refueling entry in the
        /// order the list returns them.
        /// </summary>
        private static ds_Refueling getDatasetRefueling()
        {
            ds_Refueling dsRefueling = new ds_Refueling();
            List<DC_Refueling> AllRefueling = db.Refueling.GetListeRefueling(_ShipID);

            string value = string.Empty;
            decimal HoursOfMotoringPrevious = 0;
            decimal QuantityAvgSum = 0;

            string units = getTranslation(10501);
            string unitl = getTranslation(10500);

            DataTable dt = dsRefueling.Tables[0];

            //Zeilen bauen
            foreach (DC_Refueling T in AllRefueling)
            {
                //Durschschnitt prüfen
                value = string.Empty;
                // Every quantity counts toward the running sum, including the quantities before
                // the first full fill, which the first full fill clears.
                QuantityAvgSum += T.Quantity;

                if (T.FullUp)
                {

                    // The first full fill only sets the baseline, since HoursOfMotoringPrevious is
                    // still 0, and so it shows no average.
                    if (HoursOfMotoringPrevious > 0)
                    {
                        // Fuel added since the previous full fill, including this one, divided by
                        // the engine hours since then. Example: 20 + 40 over 1010 − 1000 hours
                        // gives "6.0". A zero hour difference gives no average.
                        decimal hours = (T.HoursOfMotoring) - HoursOfMotoringPrevious;
                        if (hours != 0)
                        {
                            value = string.Format("{0:0.0} {1}/{2}", (QuantityAvgSum / hours), units, unitl);
                        }
                    }

                    //reset des Durchschnitts
                    HoursOfMotoringPrevious = T.HoursOfMotoring;
                    QuantityAvgSum = 0;
                }

                //neue Reihe aufbauen
                DataRow r = dt.NewRow();
                // All values are stored as preformatted text with unit labels. For example, a
                // quantity of 40 becomes "40.0" plus the label 10501, written with the current
                // culture's decimal separator.
                r["TimeOfRefuel"] = T.TimeOfRefuel.convertDateTime();
                r["Quantity"] = string.Format("{0:0.0} {1}", T.Quantity, units);
                // An "x" marks a full fill; other rows stay empty.
                r["Tankful"] = T.FullUp ? "x" : string.Empty;
                r["Average"] = value;
                r["EngineHours"] = string.Format("{0:0.0} {1}", T.HoursOfMotoring, unitl);

                dt.Rows.Add(r);
            }

            return dsRefueling;
        }
        #endregion

        /// <summary>
        /// Textinformation aus der  Übersetzungstabelle holen
        /// </summary>
        /// <param name="LabelID"></param>
        /// <returns></returns>
        private static string getTranslation(int LabelID)
        {
            // This is a linear search in which the first entry with a matching LabelID wins, so a
            // duplicated ID always resolves to its earliest label.
            foreach (DV_Translation T in _Translations)
            {
                if (T.LabelID == LabelID)
                {
                    return T.Label;
                }
            }

            return string.Empty;
        }


    }
}
