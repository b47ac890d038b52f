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
    using System.Runtime.InteropServices;

    [ComVisible(true), Serializable]
    public class EasyIniDatei
    {
        /// <summary>
        /// Returns the cached value for sSection and sKey, with sKey taken as an empty string when
        /// the caller omits it; any exception during the lookup gives an empty string instead.
        /// </summary>
        public static string get_MemProperty(string sSection, [Optional, DefaultParameterValue("")] string sKey)
        {
            string memoryCachedResource = "";
            try
            {
                memoryCachedResource = new INIDatei().GetFromMemCache(sSection, sKey, "");
            }
            catch (Exception exception)
            {
                // The exception is recorded in the Visual Basic error state and then cleared from
                // both Err and ProjectData, so after a failed read no error remains visible to
                // callers.
                ProjectData.SetProjectError(exception);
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
                new INIDatei().Add2Memcache(sSection, sKey, value, "");
            }
            catch (Exception exception)
            {
                ProjectData.SetProjectError(exception);
                ProjectData.ClearProjectError();
            }
        }
    }
}
