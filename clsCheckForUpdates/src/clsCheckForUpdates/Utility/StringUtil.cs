/*
 * Static string helpers: mapping null to empty, building fixed-letter and random strings of a
 * given length, and splitting a key=value line at its first equals sign. The INI-style level
 * reader uses that split for FILELEVEL lines.
 */
using System;
using System.Text;
using System.Collections.Generic;
using MIVEVIA.Logger;
namespace clsCheckForUpdates.Utility
{
    public class StringUtil
    {
        /// <summary>
        /// One shared generator, so calls made in quick succession do not start from the same seed.
        /// </summary>
        private static Random randomTool = new Random();

        /// <summary>
        /// Maps null to an empty string and returns other strings unchanged.
        /// </summary>
        public static string notNull(string source)
        {
            if (source == null)
            {
                return "";
            }
            return source;
        }

        /// <summary>
        /// Returns size copies of A; max returns size copies of Z.
        /// </summary>
        public static string min(int size)
        {
            return new string('A', size);
        }

        public static string max(int size)
        {
            return new string('Z', size);
        }

        public static string random(int size)
        {
            StringBuilder result = new StringBuilder();
            int n;
            for (int i = 0; i < size; i++)
            {
                n = randomTool.Next(0, 2);
                char newChar;
                switch (n)
                {
                    case 0:
                        newChar = (char)randomTool.Next('0', '9');
                        break;

                    case 1:
                        newChar = (char)randomTool.Next('A', 'Z');
                        break;

                    default:
                        newChar = (char)randomTool.Next('a', 'z');
                        break;
                }
                result.Append(newChar);
            }
            return result.ToString();
        }

        /// <summary>
        /// Returns an empty array for null and a single untrimmed element when there is no =.
        /// Otherwise it returns the untrimmed key and a value that is trimmed and cut at its first
        /// space, then at its first tab. So FILELEVEL = 12 ; note gives "FILELEVEL " with its
        /// trailing space and "12".
        /// </summary>
        public static string[] splitOnFirstEqual(string source)
        {
            List<string> list = new List<string>();
            if (source == null)
            {
                Logger.LogError("source is null");
                return list.ToArray();
            } 

            int pos = source.IndexOf('=');
            if (pos < 0)
            {
                list.Add(source);
            }
            else
            {
                list.Add(source.Substring(0, pos));
                string item2 = source.Substring(pos + 1);

                item2 = item2.Trim();
                if (item2.Contains(" "))
                {
                    pos = item2.IndexOf(" ");
                    if(pos > 0)
                    {
                        item2 = item2.Substring(0, pos);
                    }
                }
                if (item2.Contains("\t"))
                {
                    pos = item2.IndexOf("\t");
                    if (pos > 0)
                    {
                        item2 = item2.Substring(0, pos);
                    }
                }

                list.Add(item2);
            }

            return list.ToArray();
        }
    }
}
