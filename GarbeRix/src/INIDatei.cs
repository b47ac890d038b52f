/*
 * Reads and writes one INI file of key=value lines under [section] headers, matching section and
 * key names without regard to case, and keeps a process-wide memory cache of values. The file is
 * read and written by this class itself; a blank file argument means this instance's file.
 */
namespace GarbeRix
{
    using System;
    using System.Collections.Generic;
    using System.IO;
    using System.Runtime.InteropServices;
    using System.Text;

    [ComVisible(true), Serializable]
    public class INIDatei
    {
        private static readonly SafeDictionary<string, string> _MemCache = new SafeDictionary<string, string>();
        private readonly string _File = "";

        public INIDatei()
        {
        }

        /// <summary>
        /// Works on sFile; the other three arguments are taken and not used.
        /// </summary>
        public INIDatei(string sFile, bool bFlag1, bool bFlag2, object oTag)
        {
            this._File = sFile ?? "";
        }

        /// <summary>
        /// The key names of sSection in sFile, in file order; empty when the file or section is
        /// missing.
        /// </summary>
        public string[] ValueList(string sSection, string sFile, ref StreamReader reader)
        {
            List<string> keys = new List<string>();
            List<string> lines = ReadLines(this.FileOf(sFile));
            foreach (int i in BodyOf(lines, FindSection(lines, sSection)))
            {
                if (lines[i].Contains("="))
                {
                    keys.Add(KeyOf(lines[i]));
                }
            }
            return keys.ToArray();
        }

        /// <summary>
        /// The value of sKey in sSection, at most iSize characters long; sDefault when the file,
        /// section or key is missing.
        /// </summary>
        public string WertLesen(string sSection, string sKey, string sDefault, int iSize, ref StreamReader reader, ref string sFile)
        {
            List<string> lines = ReadLines(this.FileOf(sFile));
            int line = FindKey(lines, FindSection(lines, sSection), sKey);
            string value = line < 0 ? sDefault ?? "" : lines[line].Substring(lines[line].IndexOf('=') + 1).Trim();
            return iSize > 0 && value.Length > iSize ? value.Substring(0, iSize) : value;
        }

        /// <summary>
        /// Sets sKey=sValue in sSection, adding the section or key where missing and creating the
        /// file; every other line stays as it was.
        /// </summary>
        public void WertSchreiben(string sSection, string sKey, string sValue, string sFile)
        {
            string path = this.FileOf(sFile);
            List<string> lines = ReadLines(path);
            int header = FindSection(lines, sSection);
            int line = FindKey(lines, header, sKey);
            string entry = sKey + "=" + sValue;
            if (line >= 0)
            {
                lines[line] = entry;
            }
            else if (header < 0)
            {
                lines.Add("[" + sSection + "]");
                lines.Add(entry);
            }
            else
            {
                // The new key goes after the section's last non-blank line, so a blank line that
                // separates it from the next section stays where it is.
                int last = header;
                foreach (int i in BodyOf(lines, header))
                {
                    if (lines[i].Trim() != "")
                    {
                        last = i;
                    }
                }
                lines.Insert(last + 1, entry);
            }
            WriteLines(path, lines);
        }

        /// <summary>
        /// Removes the line of sKey in sSection of this instance's file.
        /// </summary>
        public void SchlüsselLöschen(string sSection, string sKey)
        {
            List<string> lines = ReadLines(this._File);
            int line = FindKey(lines, FindSection(lines, sSection), sKey);
            if (line >= 0)
            {
                lines.RemoveAt(line);
                WriteLines(this._File, lines);
            }
        }

        /// <summary>
        /// The value that Add2Memcache stored for this section, key and file in this process; empty
        /// when there is none.
        /// </summary>
        public string GetFromMemCache(string sSection, string sKey, string sFile)
        {
            string value;
            return _MemCache.TryGetValue(MemKey(sSection, sKey, sFile), out value) ? value : "";
        }

        public void Add2Memcache(string sSection, string sKey, string sValue, string sFile)
        {
            _MemCache[MemKey(sSection, sKey, sFile)] = sValue;
        }

        private string FileOf(string sFile)
        {
            return string.IsNullOrWhiteSpace(sFile) ? this._File : sFile;
        }

        private static string MemKey(string sSection, string sKey, string sFile)
        {
            return ((sFile ?? "") + "\n" + (sSection ?? "") + "\n" + (sKey ?? "")).ToLowerInvariant();
        }

        private static List<string> ReadLines(string path)
        {
            return File.Exists(path) ? new List<string>(File.ReadAllLines(path)) : new List<string>();
        }

        private static void WriteLines(string path, List<string> lines)
        {
            Encoding encoding = IniFileCache.DoForceUniCode ? Encoding.Unicode : new UTF8Encoding(false);
            File.WriteAllLines(path, lines, encoding);
        }

        private static bool IsSection(string line)
        {
            string text = line.Trim();
            return text.StartsWith("[") && text.EndsWith("]");
        }

        /// <summary>
        /// The indices of the lines below the header at index header, up to the next section; none
        /// when header is -1.
        /// </summary>
        private static IEnumerable<int> BodyOf(List<string> lines, int header)
        {
            for (int i = header + 1; header >= 0 && i < lines.Count && !IsSection(lines[i]); i++)
            {
                yield return i;
            }
        }

        private static string KeyOf(string line)
        {
            return line.Substring(0, line.IndexOf('=')).Trim();
        }

        /// <summary>
        /// The index of the [sSection] header line, or -1.
        /// </summary>
        private static int FindSection(List<string> lines, string sSection)
        {
            for (int i = 0; i < lines.Count; i++)
            {
                string text = lines[i].Trim();
                if (IsSection(text) && string.Equals(text.Substring(1, text.Length - 2).Trim(), sSection, StringComparison.OrdinalIgnoreCase))
                {
                    return i;
                }
            }
            return -1;
        }

        /// <summary>
        /// The index of the line of sKey below the header at index header, or -1.
        /// </summary>
        private static int FindKey(List<string> lines, int header, string sKey)
        {
            foreach (int i in BodyOf(lines, header))
            {
                if (lines[i].Contains("=") && string.Equals(KeyOf(lines[i]), sKey, StringComparison.OrdinalIgnoreCase))
                {
                    return i;
                }
            }
            return -1;
        }
    }
}
