/*
 * Starts App Center analytics and crash reporting, then fills the Splat locator with the services,
 * factories, converters and initializers the program resolves through Locator.Current.
 * Registrations are grouped into static helpers that RegisterDependencies calls in turn. Each
 * helper maps an interface to a lambda, so nothing is built until it is resolved. The Refit API
 * client is the one lazy singleton here, and it fetches its authorization value from the locator
 * at request time.
 */
#region Using Directives

using System;
using System.Net.Http;
using System.Reactive;
using System.Reactive.Threading.Tasks;
using Microsoft.AppCenter;
using Microsoft.AppCenter.Analytics;
using Microsoft.AppCenter.Crashes;
using Refit;
using Recognizer.Converters;
using Recognizer.Converters.Dto;
using Recognizer.Converters.Dto.Interfaces;
using Recognizer.Converters.Interfaces;
using Recognizer.Factory;
using Recognizer.Factory.Interfaces;
using Recognizer.Initializer;
using Recognizer.Initializer.Interfaces;
using Recognizer.Services;
using Recognizer.Services.Interfaces;
using Recognizer.Storage;
using Recognizer.Storage.Interface;
using Splat;

#endregion

namespace Recognizer
{
    public class App
    {
        public App()
        {
            // App Center is started before any registration, so crash reporting is already running
            // while the registrations below execute.
            AppCenter.Start("android=YOUR_APPCENTER_SECRET", typeof(Analytics), typeof(Crashes));
            RegisterDependencies();
        }

        private static void RegisterDependencies()
        {
            // Each registration stores only a factory and instances are built when resolved, so
            // the order of these group calls does not decide construction order.
            RegisterServices();
            RegisterFactories();
            RegisterConverters();
            RegisterInitializers();

            // Plain Register rather than a singleton means each GetService<IUserStorage> call runs
            // the lambda and yields a new UserStorage.
            Locator
                .CurrentMutable
                .Register<IUserStorage>(() => new UserStorage());


            // RestService.For runs only once, on the first resolve of IEvrinorApi, and that client
            // is reused for every later resolve.
            Locator
                .CurrentMutable
                .RegisterLazySingleton<IEvrinorApi>(() => RestService.For<IEvrinorApi>(
                    "https://api.service.example/api/v1",
                    new RefitSettings
                    {
                        AuthorizationHeaderValueGetter = () => Locator.Current
                            .GetService<IAuthTokenService>()
                            .Token.ToTask(),
                        ContentSerializer = new JsonContentSerializer(new Newtonsoft.Json.JsonSerializerSettings
                        {
                            Converters = {new TimeSpanConverter()}
                        })
                    }));
        }

        private static void RegisterServices()
        {
            // The type argument fixes the contract key. For example, register<ILoggingService>(()
            // => new LoggingService()) stores the factory under ILoggingService, not the concrete
            // class. Each registration is transient and yields a new instance per resolve.
            void register<TService>(Func<TService> factory)
                => Locator.CurrentMutable.Register(factory);

            register<ILoggingService>(() => new LoggingService());
            register<IExceptionService>(() => new ExceptionService());
            register<IFileService>(() => new FileService());
            register<IOcrService>(() => new OcrService());
            register<ILocalizationSetupService>(() => new LocalizationSetupService());
            register<ILoginExceptionService>(() => new LoginExceptionService());
            register<IAppCenterService>(() => new AppCenterService());
            register<IAuthService>(() => new AuthService());
            register<ILogoutService>(() => new LogoutService());
            register<IAvailableDestinationsService>(() => new AvailableDestinationsService());
        }

        private static void RegisterFactories()
        {
            // Same transient pattern as RegisterServices: every resolve of a factory interface
            // runs its lambda again.
            void register<TFactory>(Func<TFactory> factory)
                => Locator.CurrentMutable.Register(factory);

            register<IExceptionServiceFactory>(() => new ExceptionServiceFactory());
            register<INavigationServiceFactory>(() => new NavigationServiceFactory());
            register<IViewModelFactory>(() => new ViewModelFactory());
            register<IUserFactory>(() => new UserFactory());
            register<IAuthorizedExceptionServiceFactory>(() => new AuthorizedExceptionServiceFactory());
        }

        private static void RegisterConverters()
        {
            // DTO-level converters are registered ahead of the view-model converters in this
            // group.
            RegisterDtoConverters();

            void register<TConverter>(Func<TConverter> factory)
                => Locator.CurrentMutable.Register(factory);

            register<IOcrLocationViewModelConverter>(() => new OcrLocationViewModelConverter());
            register<IOcrResultViewModelConverter>(() => new OcrResultViewModelConverter());
            register<IAddressConverter>(() => new AddressConverter());
            register<IDestinationViewModelConverter>(() => new DestinationViewModelConverter());
            register<IScannedItemsConverter>(() => new ScannedItemsConverter());
        }

        private static void RegisterDtoConverters()
        {
            void register<TConverter>(Func<TConverter> factory)
                => Locator.CurrentMutable.Register(factory);

            register<IOcrAddressDtoConverter>(() => new OcrAddressDtoConverter());
            register<IAddressDtoConverter>(() => new AddressDtoConverter());
            register<IGeolocationDtoConverter>(() => new GeolocationDtoConverter());
            register<IOcrStatusDtoConverter>(() => new OcrStatusDtoConverter());
            register<ICompanyDtoConverter>(() => new CompanyDtoConverter());
            register<IDestinationDtoConverter>(() => new DestinationDtoConverter());
            register<IDestinationTypeDtoConverter>(() => new DestinationTypeDtoConverter());
            register<IPhysicalTagDtoConverter>(() => new PhysicalTagDtoConverter());
            register<IPhysicalTagTypeDtoConverter>(() => new PhysicalTagTypeDtoConverter());
        }

        private static void RegisterInitializers()
        {
            // Initializers are transient like the other groups, so each resolve gets a fresh
            // initializer.
            void register<TInitializer>(Func<TInitializer> factory)
                => Locator.CurrentMutable.Register(factory);

            register<IPageViewModelInitializer>(() => new PageViewModelInitializer());
            register<ILoginViewModelInitializer>(() => new LoginViewModelInitializer());
            register<ILogoutPageViewModelInitializer>(() => new LogoutPageViewModelInitializer());
        }
    }
}
