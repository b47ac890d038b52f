/*
 * Writes, reads, lists and deletes a value in an INI file it makes, then sets and reads
 * EasyIniDatei's MemProperty, printing each result.
 */
namespace GarbeRix.Example
{
    using System;
    using System.IO;

    public static class Program
    {
        public static void Main()
        {
            string path = Path.Combine(Path.GetTempPath(), "GarbeRix.Example.ini");
            // Starts each run with no file, so the values written below are the only lines it
            // holds; File.Delete does nothing when the file is absent.
            File.Delete(path);
            INIDatei ini = new INIDatei(path, false, false, null);
            StreamReader reader = null;
            string file = "";

            ini.WertSchreiben("SMTP", "Server", "mail.example.org", "");
            ini.WertSchreiben("SMTP", "Port", "25", "");
            Console.WriteLine("written:  " + File.ReadAllText(path).Replace(Environment.NewLine, " | "));
            // The lower-case key still finds Server, because key matching ignores case; the empty
            // file argument falls back to the constructor's path.
            Console.WriteLine("read:     Server=" + ini.WertLesen("SMTP", "server", "none", 10240, ref reader, ref file));
            Console.WriteLine("listed:   " + string.Join(", ", ini.ValueList("SMTP", path, ref reader)));
            ini.SchlüsselLöschen("SMTP", "Server");
            Console.WriteLine("deleted:  Server=" + ini.WertLesen("SMTP", "Server", "none", 10240, ref reader, ref file));

            // The value goes into a static cache, so the get below still finds it even though it
            // goes through another new INIDatei.
            EasyIniDatei.set_MemProperty("Example", "Greeting", "hello");
            Console.WriteLine("memory:   Greeting=" + EasyIniDatei.get_MemProperty("Example", "Greeting"));
        }
    }
}
