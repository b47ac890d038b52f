/*
 * Static wrappers that read or write one section/key value through a new INIDatei instance's
 * memory cache. Each call creates and drops its own INIDatei, so these methods keep no state of
 * their own between calls; any exception is caught, and a failed read yields an empty string.
 */
namespace GarbeRix
{
    using Microsoft.VisualBasic;
    using Microsoft.VisualBasic.CompilerServices;
    using System;
    using System.Diagnostics;
    using System.Runtime.InteropServices;

    [ComVisible(true), Serializable]
    public class EasyIniDatei
    {
        [DebuggerNonUserCode]
        public EasyIniDatei()
        {
        }

        /// <summary>
        /// Returns the cached value for sSection and sKey, with sKey taken as an empty string when
        /// the caller omits it; any exception during the lookup gives an empty string instead.
        /// </summary>
        public static string get_MemProperty(string sSection, [Optional, DefaultParameterValue("")] string sKey)
        {
            INIDatei ini;
            string memoryCachedResource = "";
            try
            {
                ini = new INIDatei();
                if (ini != null)
                {
                    memoryCachedResource = ini.GetFromMemCache(sSection, sKey, "");
                    ini = null;
                }
            }
            catch (Exception exception1)
            {
                // The exception is recorded in the Visual Basic error state and then cleared from
                // both Err and ProjectData, so after a failed read no error remains visible to
                // callers.
                ProjectData.SetProjectError(exception1);
                Exception exception = exception1;
                string message = exception.Message;
                memoryCachedResource = "";
                Information.Err().Clear();
                ProjectData.ClearProjectError();
            }
            return memoryCachedResource;
        }

        /// <summary>
        /// Stores value under sSection and sKey; all exceptions are swallowed, so the caller cannot
        /// tell whether the value reached the cache.
        /// </summary>
        public static void set_MemProperty(string sSection, [Optional, DefaultParameterValue("")] string sKey, string value)
        {
            try
            {
                INIDatei ini = new INIDatei();
                if (ini != null)
                {
                    ini.Add2Memcache(sSection, sKey, value, "");
                    ini = null;
                }
            }
            catch (Exception exception1)
            {
                ProjectData.SetProjectError(exception1);
                Exception exception = exception1;
                string message = exception.Message;
                ProjectData.ClearProjectError();
            }
        }
    }
}
