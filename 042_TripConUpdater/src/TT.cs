/// <summary>
/// Looks up a translated label in the translation XML beside the executable, using the language
/// name as the section and the label name as the parameter. Returns empty when nothing is found.
/// </summary>
internal static class TT
{
	internal enum eLabelID
	{
		Updater_0001 = 1,
		Updater_0002 = 2,
		Updater_0003 = 3,
		Updater_0004 = 4,
		Updater_0005 = 5,
		Updater_0006 = 6,
		Updater_0007 = 7,
		Updater_0008 = 8,
		Updater_0009 = 9,
		Updater_0010 = 10,
		Updater_0011 = 11,
		Updater_0012 = 12
	}

	internal static string GetText(eLabelID LabelID)
	{
		string result = string.Empty;
		new OBLEVIO.XMLSettings(global::System.IO.Path.Combine(OBLEVIO.Common.AppPath, "TCUpdater-Translation.xml")).GetConfig(OBLEVIO.Tools.Language.ToString(), LabelID.ToString(), ref result);
		return result;
	}
}
