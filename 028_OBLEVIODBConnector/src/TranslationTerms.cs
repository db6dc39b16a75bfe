using System;
using System.Collections.Generic;
using System.Linq;

namespace OBLEVIO.DBConnector
{
    /// <summary>
    /// The built-in texts of S000_Translation. No translated texts are at hand, so each label gets
    /// its plainest working text in every language: the eLabelID name made readable, and for the
    /// default parameter values and sails that have no eLabelID member, their parameter's name
    /// with their place in it.
    /// </summary>
    internal partial class TranslationTerms
    {
        internal class Term
        {
            /// <summary>
            /// S005_ParamValue IDs of the languages; insertTranslations sets them before the terms
            /// build their SELECT.
            /// </summary>
            public static int Lang_de;
            public static int Lang_en;
            public static int Lang_hr;

            private readonly int _Lang;
            private readonly int _LabelID;
            private readonly string _Label;

            /// <param name="lang">0 German, 1 English, 2 Croatian</param>
            public Term(int lang, int labelID, string label)
            {
                _Lang = lang;
                _LabelID = labelID;
                _Label = label;
            }

            public int getLabelID()
            {
                return _LabelID;
            }

            public string getSelect()
            {
                int langID = _Lang == 0 ? Lang_de : (_Lang == 1 ? Lang_en : Lang_hr);
                return String.Format(" SELECT {0}, {1}, {2}", langID, _LabelID, OBLEVIO.Tools.tools.SQLStr(_Label));
            }
        }

        public static readonly IList<Term> Insert_Translations = buildTerms();

        private static IList<Term> buildTerms()
        {
            Dictionary<int, string> labels = new Dictionary<int, string>();
            // in the order of declaration, so that a label's first name gives its text, not a later alias
            foreach (System.Reflection.FieldInfo f in typeof(def.eLabelID).GetFields(System.Reflection.BindingFlags.Public | System.Reflection.BindingFlags.Static))
            {
                def.eLabelID id = (def.eLabelID)f.GetValue(null);
                if (id != def.eLabelID._Invalid && id < def.eLabelID._StartOfUserDefinedEntries && !labels.ContainsKey((int)id))
                {
                    labels.Add((int)id, readable(f.Name));
                }
            }
            // the labels the programs use as file name extensions hold the extension
            labels[(int)def.eLabelID.Filetype_JPG] = "jpg";
            labels[(int)def.eLabelID.Filetype_BMP] = "bmp";
            labels[(int)def.eLabelID.Filetype_BIN] = "bin";
            labels[(int)def.eLabelID.Filetype_TXT] = "txt";
            labels[(int)def.eLabelID.Filetype_TIF] = "tif";
            labels[(int)def.eLabelID.Filetype_GIF] = "gif";
            labels[(int)def.eLabelID.Filetype_PNG] = "png";
            labels[(int)def.eLabelID.Filetype_WAV] = "wav";
            labels[(int)def.eLabelID.Bildername_erweiterung] = "jpg";
            labels[(int)def.eLabelID.Foto_DefaultFileExtension] = "jpg";
            labels[(int)def.eLabelID.Foto_IconFileExtension] = "png";
            labels[(int)def.eLabelID.EntityField_png] = "png";
            labels[(int)def.eLabelID.GE_labelExtPng] = "png";
            labels[(int)def.eLabelID.GE_labelExtKML] = "kml";
            labels[(int)def.eLabelID.GEN_WP] = "png";
            Dictionary<string, int> count = new Dictionary<string, int>();
            foreach (queries.TemplateParamValue pv in queries.Insert_ParameterValue)
            {
                count[pv.getPName()] = count.ContainsKey(pv.getPName()) ? count[pv.getPName()] + 1 : 1;
                if (!labels.ContainsKey(pv.getLabelID()))
                {
                    labels.Add(pv.getLabelID(), String.Format("{0} {1}", pv.getPName(), count[pv.getPName()]));
                }
            }
            foreach (queries.TemplateSails sail in queries.Insert_Sails)
            {
                string sailType = labels[sail.getSailType()];
                count[sailType] = count.ContainsKey(sailType) ? count[sailType] + 1 : 1;
                if (!labels.ContainsKey(sail.getLabelId()))
                {
                    labels.Add(sail.getLabelId(), String.Format("{0} {1}", sailType, count[sailType]));
                }
            }

            List<Term> terms = new List<Term>();
            foreach (KeyValuePair<int, string> label in labels.OrderBy(l => l.Key))
            {
                for (int lang = 0; lang < 3; lang++)
                {
                    terms.Add(new Term(lang, label.Key, label.Value));
                }
            }
            return terms;
        }

        /// <summary>
        /// Label_Antrieb_Gros gives "Antrieb Gros", Unit_Speed_kn gives "kn", frmMain_1043 gives
        /// "frmMain 1043".
        /// </summary>
        private static string readable(string name)
        {
            string[] parts = name.Split(new[] { '_' }, StringSplitOptions.RemoveEmptyEntries);
            if (parts.Length > 1 && parts[0] == "Unit")
            {
                return parts[parts.Length - 1];
            }
            if (parts.Length > 1 && parts[0] == "Label" && !parts[1].All(Char.IsDigit))
            {
                parts = parts.Skip(1).ToArray();
            }
            return String.Join(" ", parts);
        }
    }
}
