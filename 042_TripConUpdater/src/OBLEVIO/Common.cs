/*
 * Parses dotted version strings into four integers that can be ordered, and finds the folder of
 * the running assembly so that files shipped beside it can be located.
 */
using System;
using System.IO;
using System.Reflection;

namespace OBLEVIO
{
	public class Common
	{
		internal class TVersion : IComparable
		{
			internal int Major;

			internal int Minor;

			internal int Build;

			internal int Revision;

			public TVersion(string Version)
			{
				if (!string.IsNullOrEmpty(Version))
				{
					checked
					{
						string[] array = Version.Split('.');
						if (array.Length > 0)
						{
							Major = Convert.ToInt32(array[0]);
						}
						if (array.Length > 1)
						{
							Minor = Convert.ToInt32(array[1]);
						}
						if (array.Length > 2)
						{
							Build = Convert.ToInt32(array[2]);
						}
						if (array.Length > 3)
						{
							Revision = Convert.ToInt32(array[3]);
						}
					}
				}
			}

			public int CompareTo(object OldVersion)
			{
				checked
				{
					if (OldVersion is TVersion)
					{
						TVersion tVersion = (TVersion)OldVersion;
						if (tVersion.Major < Major || (tVersion.Major == Major && tVersion.Minor < Minor) || (tVersion.Major == Major && tVersion.Minor == Minor && tVersion.Build < Build) || (tVersion.Major == Major && tVersion.Minor == Minor && tVersion.Build == Build && tVersion.Revision < Revision))
						{
							return 1;
						}
						return 0;
					}
					return 0;
				}
			}

			public override string ToString()
			{
				checked
				{
					return $"{Major}.{Minor}.{Build}.{Revision}";
				}
			}
		}

		/// <summary>
		/// Converts the CodeBase URI to a local file path before taking its directory.
		/// </summary>
		internal static string AppPath => Path.GetDirectoryName(new Uri(Assembly.GetExecutingAssembly().GetName().CodeBase).LocalPath);
	}
}
