/*
 * Provides two logout commands that run the same pipeline: one asks for yes/no confirmation, and
 * the forced one offers a single acknowledgement. Once the user agrees, the pipeline cancels the
 * shared token, calls the auth service's logout, ignores any failure from that call, and clears
 * the whole local-machine cache. Successful runs are logged as information and failures as errors.
 * Either way, the app then navigates to a new login view model. If the user declines, nothing is
 * emitted and no navigation happens.
 */
using System;
using System.Threading;
using System.Reactive;
using System.Reactive.Linq;
using Akavache;
using Recognizer.Factory.Interfaces;
using Recognizer.Models;
using Recognizer.Models.Interfaces;
using Recognizer.Resources;
using Recognizer.Services.Interfaces;
using ReactiveUI;
using Recognizer.ViewModels;
using Splat;

namespace Recognizer.Services
{
    public class LogoutService : ILogoutService
    {
        private readonly IAuthService _authService;

        /// <summary>
        /// One source serves the whole lifetime of the service and is never recreated, so after the
        /// first logout cancels it, CancellationToken stays cancelled for this instance.
        /// </summary>
        private readonly CancellationTokenSource _cancellationTokenSource = new CancellationTokenSource();

        /// <summary>
        /// The view has to register a handler; if there is none, the pipeline treats that as a
        /// refusal and does not log out.
        /// </summary>
        public Interaction<IAlert, bool> LogoutConfirmation { get; } = new Interaction<IAlert, bool>(RxApp.MainThreadScheduler);
        public CancellationToken CancellationToken => _cancellationTokenSource.Token;
        public ReactiveCommand<Unit, Unit> LogoutCommand { get; }
        public ReactiveCommand<Unit, Unit> ForceLogoutCommand { get; }

        public LogoutService(
            IAuthService? authService = null,
            ILoggingService? loggingService = null,
            INavigationServiceFactory? navigationServiceFactory = null)
        {
            _authService = authService ?? Locator.Current.GetService<IAuthService>()!;
            loggingService = (loggingService ?? Locator.Current.GetService<ILoggingService>()!).Bind(this);
            navigationServiceFactory ??= Locator.Current.GetService<INavigationServiceFactory>()!;

            LogoutCommand = ReactiveCommand.CreateFromObservable(() => CreateLogoutObservable(new Alert(
                AppResources.LogoutAlertTitle,
                AppResources.LogoutAlertMessage,
                AppResources.Yes,
                AppResources.No)));

            ForceLogoutCommand = ReactiveCommand.CreateFromObservable(() => CreateLogoutObservable(new SingleOptionAlert(
                AppResources.ForceLogoutAlertTitle,
                AppResources.ForceLogoutAlertMessage,
                AppResources.ForceLogoutAlertPositiveResponse)));

            LogoutCommand.ThrownExceptions.Merge(ForceLogoutCommand.ThrownExceptions)
                         .Subscribe(e => loggingService.Error(e, "Logout failed"));

            LogoutCommand.Merge(ForceLogoutCommand)
                         .Subscribe(_ => loggingService.Information("Logged out"));

            LogoutCommand.Merge(LogoutCommand.ThrownExceptions.Select(_ => Unit.Default))
                         .Merge(ForceLogoutCommand)
                         .Merge(ForceLogoutCommand.ThrownExceptions.Select(_ => Unit.Default))
                         .Do(_ => navigationServiceFactory.Create().Navigate(new LoginViewModel()))
                         .Subscribe();
        }

        /// <summary>
        /// The token is cancelled before the server logout, so work that uses CancellationToken
        /// stops first. Cache invalidation runs even when the server logout errors, because that
        /// error is replaced by a unit value.
        /// </summary>
        private IObservable<Unit> CreateLogoutObservable(IAlert alert)
            => LogoutConfirmation.Handle(alert)
                                 .Catch((UnhandledInteractionException<IAlert, bool> _) => Observable.Return(false))
                                 .Where(x => x)
                                 .Do(_ => _cancellationTokenSource.Cancel())
                                 .SelectMany(_ => _authService.Logout())
                                 .Catch((Exception _) => Observable.Return(Unit.Default))
                                 .SelectMany(_ => BlobCache.LocalMachine.InvalidateAll());
    }
}
