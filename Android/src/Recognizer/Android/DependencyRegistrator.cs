/*
 * Registers service, view-initializer and App instances with Splat's locator, then starts Firebase
 * with the Android application context. Callers run EnsureDependenciesRegistration before
 * resolving anything; a lock plus flag turn later or concurrent calls into no-ops.
 */
using Android.App;
using Recognizer.Android.Models;
using Recognizer.Android.Services;
using Recognizer.Android.Services.Interfaces;
using Recognizer.Android.Views.Initializers;
using Recognizer.Android.Views.Initializers.Interfaces;
using Recognizer.Services;
using Recognizer.Services.Interfaces;
using Splat;

namespace Recognizer.Android
{
    public static class DependencyRegistrator
    {
        private static readonly object Mutex = new object();

        private static bool _isInitialised;

        public static void  EnsureDependenciesRegistration()
        {
            lock (Mutex)
            {
                if (_isInitialised)
                {
                    return;
                }

                RegisterDependencies();
                
                // Set only after registration finishes, so if it throws, the next call retries it.
                _isInitialised = true;
            }
        }

        private static void RegisterDependencies()
        {
            // Each Register takes a factory, so every resolve of these interfaces builds a fresh
            // instance.
            Locator.CurrentMutable.Register<ILocalizeService>(() => new LocalizeService());
            Locator.CurrentMutable.Register<IAndroidCameraService>(() => new AndroidCameraService());
            Locator.CurrentMutable.Register<IFirebaseAuthService>(() =>
                new FirebaseAuthService());
            Locator.CurrentMutable.Register<INavigationPageInitializer>(() =>
                new NavigationPageInitializer());
            Locator.CurrentMutable.Register<IPageViewInitializer>(() =>
                new PageViewInitializer());
            Locator.CurrentMutable.Register<IAuthTokenService>(() =>
                new AuthTokenService());
            Locator.CurrentMutable.Register<IAlertService>(() =>
                new AlertService());
            Locator.CurrentMutable.Register<IScanService>(() =>
               new ScanService());
            Locator.CurrentMutable.Register<IImageService>(() =>
                new ImageService());
            // Unlike the factories above, this one App object is created now and returned on every
            // resolve.
            Locator.CurrentMutable.RegisterConstant(new App());
            // Runs after all registrations.
            Firebase.FirebaseApp.InitializeApp(Application.Context);
        }
    }
}
