/*
 * Reads the current culture from the localize service, then applies it both to the resource
 * strings and back through that same service's SetLocale.
 */
using System.Globalization;
using Recognizer.Resources;
using Recognizer.Services.Interfaces;
using Splat;

namespace Recognizer.Services
{
    public class LocalizationSetupService : ILocalizationSetupService
    {
        public void SetupLocalization()
        {
            var localizeService = Locator.Current.GetService<ILocalizeService>()!;
            CultureInfo currentCulture = localizeService.GetCurrentCultureInfo();
            AppResources.Culture = currentCulture;
            localizeService.SetLocale(currentCulture);
        }
    }
}
