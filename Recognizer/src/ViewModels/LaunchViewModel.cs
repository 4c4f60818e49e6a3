/*
 * Decides where the app goes at start-up: once the page initializer has finished, it shows either
 * the login screen or the destination list, depending on whether a user is stored. The constructor
 * starts that initialization once, fills in any service not passed in from the Splat locator, and
 * prepares the login view model. Each activation waits for that result before reading the stored
 * user, so services are never used before they are resolved.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics.CodeAnalysis;
using System.Reactive;
using System.Reactive.Disposables;
using System.Reactive.Linq;
using Recognizer.Extensions;
using Recognizer.Factory.Interfaces;
using Recognizer.Initializer.Interfaces;
using Recognizer.Models;
using Recognizer.Services.Interfaces;
using ReactiveUI;
using ReactiveUI.Fody.Helpers;
using Recognizer.Storage.Interface;
using Recognizer.ViewModels.Interfaces;
using Splat;

namespace Recognizer.ViewModels
{
    public class LaunchViewModel : BaseViewModel, IPageViewModel, INavigationViewModel, IExceptionHandlingViewModel, ILoggingViewModel
    {
        /// <summary>
        /// Created during initialization and reused whenever no stored user is found, so navigation
        /// always targets this one instance rather than a new one.
        /// </summary>
        [SuppressMessage("ReSharper", "InconsistentNaming", Justification = "Needed in App.xaml.cs")]
        private ILoginViewModel? _loginViewModel;
        
        public LaunchViewModel(
            IPageViewModelInitializer? pageViewModelInitializer = null, 
            IUserStorage? userStorage = null, 
            IFirebaseAuthService? firebaseAuthService = null, 
            IAppCenterService? appCenterService = null,
            IViewModelFactory? viewModelFactory = null)
        {
            // PublishLast shares a single run of the initializer and replays its final value, so
            // later activations wait on it without running it again.
            var init = (pageViewModelInitializer
                       ?? Locator.Current.GetService<IPageViewModelInitializer>()).InitializeAsync(this)
                           .ObserveOn(RxApp.TaskpoolScheduler)
                           .Do(__ =>
                           {
                               // Resolution happens here, after initialization, so the captured
                               // parameters are filled in before any activation dereferences them
                               // with the null-forgiving operator.
                               userStorage ??= Locator.Current.GetService<IUserStorage>();

                               viewModelFactory ??= Locator.Current.GetService<IViewModelFactory>();
                               
                               appCenterService ??= Locator.Current.GetService<IAppCenterService>();
                               
                               firebaseAuthService ??= Locator.Current.GetService<IFirebaseAuthService>();

                               _loginViewModel = viewModelFactory.CreateLoginViewModel();
                           })
                           .PublishLast().PermanentConnect();

            // The subscriptions made here are added to the activation's disposables, so the
            // pipeline is dropped when the view deactivates.
            this.WhenActivated(disposables =>
            {
                init
                    .ObserveOn(RxApp.TaskpoolScheduler)
                    .Do(__ =>
                    {
                        // A KeyNotFoundException from storage means there is no saved account. For
                        // example, a stored user with first name "Ann" leads to the destination
                        // list for "Ann", while a missing user leads to the login page.
                        userStorage!.Get()
                            .Cast<User>()
                            .Catch<User, KeyNotFoundException>(e =>
                            {
                                LoggingService.Information("User account not found");
                                // This null value is what the Select below turns into a choice of
                                // the login view model.
                                return Observable.Return<User?>(default);
                            })
                            .Do(e => { appCenterService!.SetUserId(firebaseAuthService!.CurrentUserEmail); })
                            .Select<User?, IPageViewModel>(
                                user => user == null 
                                    ? _loginViewModel! 
                                    : viewModelFactory.CreateAvailableDestinationsViewModel(user.FirstName))
                            .SelectMany(viewModel => NavigationServiceFactory.Create().Navigate(viewModel))
                            .Subscribe(_ => { }, _ => { }).DisposeWith(disposables);
                    })
                    .Subscribe()
                    .DisposeWith(disposables);
            });
        }

        [Reactive] public IExceptionService? ExceptionService { get; set; }

        /// <summary>
        /// Dereferenced without a null check during activation, so it must be set before a view is
        /// shown.
        /// </summary>
        public INavigationServiceFactory NavigationServiceFactory { get; set; }
        
        /// <summary>
        /// Must be non-null whenever the stored user is missing, because the catch handler logs
        /// through it.
        /// </summary>
        public ILoggingService? LoggingService { get; set; }
    }
}
