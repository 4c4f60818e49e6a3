/*
 * Holds the login form's credentials and the command that signs in. The constructor first sets a
 * placeholder command, then runs the initializer and, on the task pool, resolves missing services.
 * It then replaces the command with one that calls the auth service. Failures go to the exception
 * service and the log. A successful login records the user id and navigates to the destinations
 * page with the user's first name.
 */
using System;
using System.Reactive;
using System.Reactive.Linq;
using Recognizer.Factory.Interfaces;
using Recognizer.Initializer.Interfaces;
using ReactiveUI;
using Recognizer.Models;
using Recognizer.Services.Interfaces;
using Recognizer.ViewModels.Interfaces;
using Splat;

namespace Recognizer.ViewModels
{
    public class LoginViewModel : BaseViewModel, ILoginViewModel
    {
        private string? username;
        public string? Username
        {
            get => username;
            set => this.RaiseAndSetIfChanged(ref username, value);
        }

        private string? password;
        public string? Password
        {
            get => password;
            set => this.RaiseAndSetIfChanged(ref password, value);
        }
        
        /// <summary>
        /// Has a setter that raises change notifications, so bindings pick up the replacement
        /// command created after initialization.
        /// </summary>
        private ReactiveCommand<Unit, User?> loginCommand;
        public ReactiveCommand<Unit, User?> LoginCommand
        {
            get => loginCommand;
            private set => this.RaiseAndSetIfChanged(ref loginCommand, value);
        }

        public ILoggingService? LoggingService { get; set; }
        
        private IExceptionService? exceptionService;
        public IExceptionService? ExceptionService
        {
            get => exceptionService;
            set => this.RaiseAndSetIfChanged(ref exceptionService, value);
        }
        
        public INavigationServiceFactory NavigationServiceFactory { get; set; }

        public LoginViewModel(
            IAuthService? authService = null,
            ILoginViewModelInitializer? loginViewModelInitializer = null,
            IAppCenterService? appCenterService = null,
            IViewModelFactory? viewModelFactory = null)
        {
            // The placeholder keeps the property non-null until initialization completes; it just
            // returns an empty User and is not wired to navigation.
            LoginCommand = ReactiveCommand.Create(() => new User());
            
            (loginViewModelInitializer ?? Locator.Current.GetService<ILoginViewModelInitializer>()).InitializeAsync(this)
                .ObserveOn(RxApp.TaskpoolScheduler)
                .Do(__ =>
                {
                    authService ??= Locator.Current.GetService<IAuthService>();
                    
                    appCenterService ??= Locator.Current.GetService<IAppCenterService>();
                    
                    viewModelFactory ??= Locator.Current.GetService<IViewModelFactory>();

                    // The command can only run when both fields contain non-whitespace text. For
                    // example, "ann" with "   " stays disabled, while "ann" with "pw" enables it.
                    LoginCommand = ReactiveCommand.CreateFromObservable(() => authService!.Login(Username!, Password!),
                        this.WhenAnyValue(x => x.Username, x => x.Password,
                            (username, password) => !string.IsNullOrWhiteSpace(username)
                                                    && !string.IsNullOrWhiteSpace(password)));

                    // ExceptionService and LoggingService must be set by the time a login fails,
                    // since both are dereferenced here without a check.
                    LoginCommand.ThrownExceptions
                        .Do(e => ExceptionService!.Handle(e))
                        .Subscribe(e => LoggingService!.Information("Failed to login"));

                    // The Username typed in the form, not the returned user, becomes the analytics
                    // user id; the returned user's first name picks the destination page.
                    LoginCommand
                        .Do(e => appCenterService!.SetUserId(Username!))
                        .SelectMany(user => NavigationServiceFactory.Create()
                            .Navigate(viewModelFactory.CreateAvailableDestinationsViewModel(user?.FirstName!)))
                        .Subscribe(e => LoggingService!.Information("Logged in"));
                }).Subscribe();
        }
    }
}
