/*
 * Builds timestamp strings from the local clock by zero-padding day, month, hour, minute and
 * second to two digits after a year written as is, and uses them to make file names of the form
 * suffix, separator, timestamp, separator, GUID, dot, extension. Each clock-based method reads
 * DateTime.Now once, so its fields all come from the same moment. The name builders call
 * GetDateTimeString, so names share its one-second resolution, and the GUID keeps names made
 * within the same second apart. A cleaning helper swaps a fixed set of punctuation and space
 * characters for a chosen string.
 */
using System;
using System.IO;

namespace ZENRIVAN.Framework
{
    /// <summary>
    /// Funcoes gerais para as demais aplicacoes
    /// </summary>
    public class FNHelper
    {

        /// <summary>
        /// Returns yyyyMMddHH, e.g. 5 March 2024 at 9h gives "2024030509". All fields come from one
        /// reading of the clock.
        /// </summary>
        public static string GetDateTimeToHourString()
        {
            DateTime now = System.DateTime.Now;
            string _dia = now.Day.ToString();
            if (_dia.Length < 2) { _dia = "0" + _dia; }
            string _mes = now.Month.ToString();
            if (_mes.Length < 2) { _mes = "0" + _mes; }
            string _hora = now.Hour.ToString();
            if (_hora.Length < 2) { _hora = "0" + _hora; }

            return now.Year.ToString() + _mes + _dia + _hora;
        }

        /// <summary>
        /// Returns yyyyMMddHHmm from one clock reading, e.g. 5 March 2024 at 9:07 gives
        /// "202403050907".
        /// </summary>
        public static string GetDateTimeJustMinutesString()
        {
            DateTime now = System.DateTime.Now;
            string _dia = now.Day.ToString();
            if (_dia.Length < 2) { _dia = "0" + _dia; }
            string _mes = now.Month.ToString();
            if (_mes.Length < 2) { _mes = "0" + _mes; }
            string _hora = now.Hour.ToString();
            if (_hora.Length < 2) { _hora = "0" + _hora; }
            string _minuto = now.Minute.ToString();
            if (_minuto.Length < 2) { _minuto = "0" + _minuto; }

            return now.Year.ToString() + _mes + _dia + _hora + _minuto;

        }

        /// <summary>
        /// Same format as the clock-based version but taken from the given value, whose Kind is not
        /// consulted, e.g. 31 December 2023 at 23:59 gives "202312312359".
        /// </summary>
        public static string GetSpecificDateTimeJustMinutesString(DateTime dt)
        {
            string _dia = dt.Day.ToString();
            if (_dia.Length < 2) { _dia = "0" + _dia; }
            string _mes = dt.Month.ToString();
            if (_mes.Length < 2) { _mes = "0" + _mes; }
            string _hora = dt.Hour.ToString();
            if (_hora.Length < 2) { _hora = "0" + _hora; }
            string _minuto = dt.Minute.ToString();
            if (_minuto.Length < 2) { _minuto = "0" + _minuto; }

            return dt.Year.ToString() + _mes + _dia + _hora + _minuto;

        }

        /// <summary>
        /// Returns yyyyMMddHHmmss, e.g. 5 March 2024 at 9:07:03 gives "20240305090703".
        /// </summary>
        public static string GetDateTimeString()
        {
            DateTime now = System.DateTime.Now;
            string _dia = now.Day.ToString();
            if (_dia.Length < 2) { _dia = "0" + _dia; }
            string _mes = now.Month.ToString();
            if (_mes.Length < 2) { _mes = "0" + _mes; }
            string _hora = now.Hour.ToString();
            if (_hora.Length < 2) { _hora = "0" + _hora; }
            string _minuto = now.Minute.ToString();
            if (_minuto.Length < 2) { _minuto = "0" + _minuto; }
            string _segundo = now.Second.ToString();
            if (_segundo.Length < 2) { _segundo = "0" + _segundo; }

            return now.Year.ToString() + _mes + _dia + _hora + _minuto + _segundo;

        }

        /// <param name="suffix"></param>
        /// <param name="ext"></param>
        /// <returns></returns>
        public static string GetFNPatternSuffixDTGuid(string suffix, string ext)
        {
            // Every dot is removed, so ".txt" and "txt" both become "txt"; a null ext makes
            // Replace throw, which is swallowed, and the null then concatenates as empty, leaving
            // the name ending in a dot.
            try
            {
                ext = ext.Replace(".", String.Empty);
            }
            catch (Exception)
            {
            }

            string divisor = "_";

            // Example: suffix "log" and ext "txt" give "log_20240305090703_" plus the hyphenated
            // 36-character GUID and ".txt".
            return suffix + divisor + GetDateTimeString() + divisor + Guid.NewGuid().ToString() + "." + ext;
        }

        /// <param name="suffix"></param>
        /// <param name="ext"></param>
        /// <returns></returns>
        public static string GetFNPatternSuffixDTGuid(string suffix, string ext, string separator)
        {
            try
            {
                ext = ext.Replace(".", String.Empty);
            }
            catch (Exception)
            {
            }

            // Same as the two-argument overload but joined with the caller's separator; the GUID
            // keeps its hyphens.
            return suffix + separator + GetDateTimeString() + separator + Guid.NewGuid().ToString() + "." + ext;
        }

        /// <summary>
        /// General use, returning the full path.
        /// </summary>
        /// <param name="suffix">File name without extension (e.g. xxx).</param>
        /// <param name="ext">File extension (e.g. xyz) - (don't use dot).</param>
        /// <param name="separator">String between each key</param>
        /// <returns>Full path string</returns>
        public static string GetFNPatternSuffixDTGuid(string targetpath, string suffix, string ext, string separator)
        {
            try
            {
                ext = ext.Replace(".", String.Empty);
            }
            catch (Exception)
            {
            }

            // Unlike the other overloads, hyphens are stripped from the GUID, leaving 32 hex
            // digits.
            string fName = suffix + separator + GetDateTimeString() + separator + Guid.NewGuid().ToString().Replace("-", "") + "." + ext;

            // Path.Combine adds a directory separator between targetpath and the name when
            // targetpath does not end with one.
            return System.IO.Path.Combine(targetpath, fName);
        }

        /// <summary>
        /// Replaces hyphen, slash, backslash, space, semicolon and comma, in that order, with
        /// replaceChar, e.g. "a b/c" with "_" gives "a_b_c"; a null sourceString makes Replace
        /// throw and the method returns an empty string.
        /// </summary>
        public static string CreateCleanFileName(string sourceString, string replaceChar)
        {
            String saida = sourceString;
            try
            {
                String[] limpar = { "-", "/", @"\", " ", ";" , "," };
                foreach (String simbolo in limpar)
                {
                    // The result comes back through the ref argument, so the return value is not
                    // used.
                    replacer(simbolo, replaceChar, ref saida);
                }
            }
            catch (Exception)
            {
                return String.Empty;
            }
            return saida;
        }

        private static string replacer(string srcArepl, string by, ref string r)
        {
            // When the symbol already equals the replacement the string is left unchanged.
            if (srcArepl != by)
                r = r.Replace(srcArepl, by);

            return r;
        }

    }
}
