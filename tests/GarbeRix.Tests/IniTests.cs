/*
 * Tests INIDatei's file reading, writing, listing and deleting, and EasyIniDatei's memory cache,
 * with xUnit. Each test object gets its own temporary path, which Dispose deletes afterwards. Read
 * passes a fixed default and size, so a missing value shows as "default". One test switches the
 * static IniFileCache.DoForceUniCode flag and restores it in finally.
 */
namespace GarbeRix.Tests
{
    using System;
    using System.IO;
    using Xunit;

    public class IniTests : IDisposable
    {
        /// <summary>
        /// xUnit builds a new instance for each test, so every test works on a fresh file name.
        /// </summary>
        private readonly string _Path = Path.Combine(Path.GetTempPath(), "garberix-" + Guid.NewGuid().ToString("N") + ".ini");
        private StreamReader _Reader;
        /// <summary>
        /// Stays empty because WertLesen never assigns it, so reads go to the path given to the
        /// constructor.
        /// </summary>
        private string _File = "";

        public void Dispose()
        {
            File.Delete(this._Path);
        }

        private string Read(INIDatei ini, string section, string key)
        {
            return ini.WertLesen(section, key, "default", 10240, ref this._Reader, ref this._File);
        }

        [Fact]
        public void WritesReadsListsAndDeletesAValue()
        {
            INIDatei ini = new INIDatei(this._Path, false, false, null);
            ini.WertSchreiben("SMTP", "Server", "mx1", "");
            ini.WertSchreiben("SMTP", "Port", "25", "");

            Assert.Equal("mx1", this.Read(ini, "SMTP", "Server"));
            // Port comes after Server because a new key is inserted after the section's last
            // non-blank line.
            Assert.Equal(new[] { "Server", "Port" }, ini.ValueList("SMTP", this._Path, ref this._Reader));

            ini.SchlüsselLöschen("SMTP", "Server");
            Assert.Equal("default", this.Read(ini, "SMTP", "Server"));
            Assert.Equal(new[] { "Port" }, ini.ValueList("SMTP", this._Path, ref this._Reader));
        }

        [Fact]
        public void MemPropertyKeepsAValueBetweenCalls()
        {
            EasyIniDatei.set_MemProperty("Tests", "Key", "kept");
            Assert.Equal("kept", EasyIniDatei.get_MemProperty("Tests", "Key"));
            // A key that was never stored gives an empty string, not an exception.
            Assert.Equal("", EasyIniDatei.get_MemProperty("Tests", "Other"));
        }

        [Fact]
        public void DoForceUniCodeWritesUtf16()
        {
            IniFileCache.DoForceUniCode = true;
            try
            {
                new INIDatei(this._Path, false, false, null).WertSchreiben("A", "k", "v", "");
            }
            finally
            {
                // Reset here so that later writes in this process go back to UTF-8 without a byte
                // order mark.
                IniFileCache.DoForceUniCode = false;
            }
            byte[] bytes = File.ReadAllBytes(this._Path);
            // Encoding.Unicode writes the little-endian mark FF FE, then '[' as the two bytes
            // 0x5B, 0x00.
            Assert.Equal(new byte[] { 0xFF, 0xFE, (byte)'[', 0 }, new[] { bytes[0], bytes[1], bytes[2], bytes[3] });
            Assert.Equal("v", this.Read(new INIDatei(this._Path, false, false, null), "A", "k"));
        }

        [Fact]
        public void MissingFileSectionOrKeyGivesDefaultAndEmptyList()
        {
            INIDatei ini = new INIDatei(this._Path, false, false, null);
            Assert.Equal("default", this.Read(ini, "A", "k"));
            Assert.Empty(ini.ValueList("A", this._Path, ref this._Reader));

            ini.WertSchreiben("A", "k", "v", "");
            Assert.Equal("default", this.Read(ini, "B", "k"));
            Assert.Equal("default", this.Read(ini, "A", "other"));
            Assert.Empty(ini.ValueList("B", this._Path, ref this._Reader));
        }

        [Fact]
        public void NewKeyJoinsItsOwnSectionAndKeepsTheOthers()
        {
            // The blank line ends section A's entries; second is inserted after first=1 and ahead
            // of the blank line, so B keeps its key.
            File.WriteAllText(this._Path, "[A]\nfirst=1\n\n[B]\nother=2\n");
            INIDatei ini = new INIDatei(this._Path, false, false, null);
            ini.WertSchreiben("A", "second", "3", "");

            Assert.Equal(new[] { "first", "second" }, ini.ValueList("A", this._Path, ref this._Reader));
            Assert.Equal(new[] { "other" }, ini.ValueList("B", this._Path, ref this._Reader));
            Assert.Equal("1", this.Read(ini, "A", "first"));
        }

        [Fact]
        public void KeyAndSectionInOtherCaseAreTheSame()
        {
            INIDatei ini = new INIDatei(this._Path, false, false, null);
            ini.WertSchreiben("Generic", "UserName", "anna", "");
            // The key is found regardless of case and its line is replaced by username=bert, so
            // the section still holds one key.
            ini.WertSchreiben("GENERIC", "username", "bert", "");

            Assert.Single(ini.ValueList("generic", this._Path, ref this._Reader));
            Assert.Equal("bert", this.Read(ini, "Generic", "USERNAME"));
            ini.SchlüsselLöschen("generic", "Username");
            Assert.Empty(ini.ValueList("Generic", this._Path, ref this._Reader));
        }

        [Fact]
        public void ReadIsBoundBySize()
        {
            INIDatei ini = new INIDatei(this._Path, false, false, null);
            ini.WertSchreiben("A", "k", "abcdef", "");
            string file = "";
            // An iSize of 3 cuts "abcdef" to its first three characters.
            Assert.Equal("abc", ini.WertLesen("A", "k", "", 3, ref this._Reader, ref file));
        }
    }
}
