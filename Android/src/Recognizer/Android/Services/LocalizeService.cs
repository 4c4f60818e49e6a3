/*
 * Reads the device's Android locale as a .NET CultureInfo and sets the current thread's culture.
 * GetCurrentCultureInfo turns the locale into a .NET tag and remaps codes .NET lacks. If that
 * fails it falls back to the language code, and then to English.
 */
using System;
using System.Globalization;
using System.Threading;
using Android.OS;
using Java.Util;
using Recognizer.Models;
using Recognizer.Services.Interfaces;

namespace Recognizer.Android.Services
{
    public class LocalizeService : ILocalizeService
    {
        public void SetLocale(CultureInfo ci)
        {
            // Affects only the calling thread; other threads keep their culture.
            Thread.CurrentThread.CurrentCulture = ci;
            Thread.CurrentThread.CurrentUICulture = ci;
        }

        public CultureInfo GetCurrentCultureInfo()
        {
            var androidLocale = Locale.Default;
            // Example: in_ID becomes in-ID, then id-ID.
            var netLanguage = AndroidToDotnetLanguage(androidLocale.ToString().Replace("_", "-")); // turns pt_BR into pt-BR
            CultureInfo cultureInfo;
            try
            {
                cultureInfo = new CultureInfo(netLanguage);
            }
            catch (CultureNotFoundException)
            {
                try
                {
                    var platCulture = new PlatformCulture(netLanguage);
                    var platCultureLang = ToDotnetFallbackLanguage(platCulture);
                    cultureInfo = new CultureInfo(platCultureLang);
                }
                catch (CultureNotFoundException)
                {
                    cultureInfo = new CultureInfo("en");
                }
            }
            return cultureInfo;
        }

        private static string AndroidToDotnetLanguage(string androidLanguage)
        {
            // Maps Android tags that .NET does not accept to ones it does; any other tag passes
            // through unchanged.
            switch (androidLanguage)
            {
                case "ms-BN":
                case "ms-MY":
                case "ms-SG": // Malaysian (Brunei, Malaysia, Singapore)
                    return "ms";
                case "in-ID": // fix for Indonesian
                    return "id-ID";
                case "gsw-CH": // Schwiizertüütsch (German Swiss)
                    return "de-CH";
                default:
                    return androidLanguage;
            }
        }

        private static string ToDotnetFallbackLanguage(PlatformCulture platCulture)
        {
            // Only gsw is remapped; every other language code is returned as is.
            var dotnetLanguage = platCulture.LanguageCode;
            // certain languages need to be converted to CultureInfo-specific codes
            switch (platCulture.LanguageCode)
            {
                case "gsw":
                    dotnetLanguage = "de-CH"; // equivalent to German (Switzerland) for this app
                    break;
            }

            return dotnetLanguage;
        }
    }
}
