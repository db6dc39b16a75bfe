/*
 * UTF-8 Base64 helpers. encode turns null or empty text into an empty string. decode returns its
 * input unchanged when that input is not valid Base64, so a failed decode looks the same as plain
 * text.
 */
using System;
using System.Text;
using System.Diagnostics;

namespace OBLEVIO
{
    public static class base64
    {
        [DebuggerHidden]
        public static string encode(string plainText)
        {
            if (!string.IsNullOrEmpty(plainText))
            {
                var encoding = new UTF8Encoding();
                var bytes = encoding.GetBytes(plainText);
                return Convert.ToBase64String(bytes);
            }

            return string.Empty;
        }

        public static string decode(string base64EncodedData)
        {
            try
            {
                var base64EncodedBytes = Convert.FromBase64String(base64EncodedData);
                return System.Text.Encoding.UTF8.GetString(base64EncodedBytes);
            }
            catch
            {
                return base64EncodedData;
            }
        }

    }
}
