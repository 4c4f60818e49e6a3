/*
 * Prepares a page view. It sets up localization and binds a logging service on the task pool. On
 * each activation it logs, shows the view model's error messages as toasts, and logs again on
 * deactivation. The returned observable completes once logging is bound, and every activation
 * waits on it, so LoggingService is set before use.
 */
using System;
using System.Reactive;
using System.Reactive.Disposables;
using System.Reactive.Linq;
using Android.Content;
using Android.Widget;
using Recognizer.Android.Views.Initializers.Interfaces;
using Recognizer.Android.Views.Interfaces;
using Recognizer.Services.Interfaces;
using Recognizer.ViewModels.Interfaces;
using ReactiveUI;
using Splat;

namespace Recognizer.Android.Views.Initializers
{
    public class PageViewInitializer : IPageViewInitializer
    {
        public IObservable<Unit> InitAsync<TViewModel>(IPageView<TViewModel> pageView, Context context)
            where TViewModel : class, IPageViewModel
        {
            Locator.Current.GetService<ILocalizationSetupService>().SetupLocalization();

            // Observable.Start begins at once and caches its completion, so the binding runs a
            // single time however many activations subscribe.
            IObservable<Unit> creationInit = Observable.Start(() =>
            {
                pageView.LoggingService = Locator.Current.GetService<ILoggingService>().Bind(pageView);
            }, RxApp.TaskpoolScheduler);

            pageView.WhenActivated(disposables =>
            {
                creationInit
                    .ObserveOn(RxApp.TaskpoolScheduler)
                    .Do(e =>
                    {
                        pageView.LoggingService.Information("Activated");

                        // Blank messages are dropped; toasts are built and shown on the main
                        // thread, and the subscription ends with the activation.
                        pageView
                            .WhenAnyObservable(x => x.ViewModel.ExceptionService.ErrorMessages)
                            .Where(message => !string.IsNullOrWhiteSpace(message))
                            .ObserveOn(RxApp.MainThreadScheduler)
                            .Select(message => Toast.MakeText(context, message, ToastLength.Short))
                            .Do(toast => toast.Show())
                            .Subscribe()
                            .DisposeWith(disposables);

                        // Disposed with the activation's disposables, so it logs when the page
                        // deactivates.
                        Disposable
                            .Create(() =>
                            {
                                pageView.LoggingService.Information("Deactivated");
                            })
                            .DisposeWith(disposables);
                    })
                    .Subscribe()
                    .DisposeWith(disposables);
            });

            return creationInit;
        }
    }
}
