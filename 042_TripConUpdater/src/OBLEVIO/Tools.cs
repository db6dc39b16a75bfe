/*
 * Works out the UI language once from the AppLangID registry value and caches it in _Language,
 * which the Language property fills on first access.
 */
using Microsoft.Win32;
using Tools;

namespace OBLEVIO
{
	internal static class Tools
	{
		internal enum eLanguage
		{
			_undefined = -1,
			German = 7,
			English = 9,
			French = 12
		}

		private static string RegSoftware = "SOFTWARE";

		private static string Manufacturer = "OBLEVIO GmbH";

		private static string ProduktName = "TripCon";

		private static string KeyPath = RegSoftware + "\\" + Manufacturer + "\\" + ProduktName;

		private static eLanguage _Language = eLanguage._undefined;

		public static eLanguage Language
		{
			get
			{
				if (_Language == eLanguage._undefined)
				{
					_Language = GetLanguage();
				}
				return _Language;
			}
		}

		/// <summary>
		/// Reads under SOFTWARE first. If Value is still 0, it switches the key to the Wow6432Node
		/// branch for the rest of the process and reads again. Only 9 maps to English; 7, 12, 0 and
		/// every other value give German.
		/// </summary>
		private static eLanguage GetLanguage()
		{
			eLanguage result = eLanguage.German;
			int Value = 0;
			registry.GetRegistryValue(registry.eRootKey.HKEY_LOCAL_MACHINE, ref KeyPath, "AppLangID", ref Value);
			checked
			{
				if (Value == 0)
				{
					RegSoftware = "Software\\Wow6432Node";
					KeyPath = RegSoftware + "\\" + Manufacturer + "\\" + ProduktName;
					registry.GetRegistryValue(registry.eRootKey.HKEY_LOCAL_MACHINE, ref KeyPath, "AppLangID", ref Value);
				}
				switch (Value)
				{
				case 7:
					result = eLanguage.German;
					break;
				default:
					result = eLanguage.German;
					break;
				case 9:
					result = eLanguage.English;
					break;
				}
				return result;
			}
		}
	}
}
