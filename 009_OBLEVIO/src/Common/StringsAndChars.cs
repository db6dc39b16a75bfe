/*
 * Finds the 1-based position in a string of the last character that is any one of a set of
 * delimiter characters.
 */
using Microsoft.VisualBasic;

namespace OBLEVIO.Common
{
    /// <summary>
    /// Diese Klasse sammelt Tools, welche uns für Char und String Operationen dienen
    /// </summary>
    /// <remarks></remarks>
    public class StringsAndChars
    {
        public StringsAndChars()
        {
        }
        /// <summary>
        /// Each delimiter is searched from the end with InStrRev and the greatest hit wins; e.g.
        /// Delimiters "\." and S "a\b.c" give 4 for '.', beating 2 for '\'.
        /// </summary>
        public static int LastDelimiter(string Delimiters, string S)
        {
            int i, P, Result = 0;
            int Limit;
            Limit = Delimiters.Length;
            for (i = 1; i <= Limit; i++)
            {
                P = Strings.InStrRev(S, Strings.Mid(Delimiters, i, 1), -1, CompareMethod.Binary);
                if (P > Result)
                {
                    Result = P;
                }
            }

            // When no delimiter occurs, the length of S is returned, so this result looks the same
            // as a delimiter found in the last position.
            if (Result == 0)
            {
                Result = S.Length;
            }

            return Result;
        }
    }
}
