/*
 * Builds the destination list shown to a user: a header formatted from the first name, plus a
 * sorted DynamicData stream of destination view models. At construction, a one-shot chain runs the
 * logout-page initializer and then resolves services on the task pool. It then swaps the
 * placeholder fetch and refresh commands for real ones on the main thread. Finally it wires
 * logging, exception handling and a merged pipeline that diffs results into a private source list.
 * Each activation waits for that chain and then runs the fetch command, turning any failure into
 * an empty list.
 */
using DynamicData;
using DynamicData.Binding;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Reactive;
using System.Reactive.Linq;
using System.Reactive.Disposables;
using Recognizer.Services.Interfaces;
using Recognizer.Factory.Interfaces;
using Recognizer.Converters.Interfaces;
using Recognizer.Models;
using Recognizer.Comparer;
using Recognizer.Extensions;
using ReactiveUI;
using ReactiveUI.Fody.Helpers;
using Recognizer.Initializer.Interfaces;
using Recognizer.ViewModels.Interfaces;
using Splat;
using Recognizer.Resources;

namespace Recognizer.ViewModels
{
    public class AvailableDestinationsViewModel : BaseViewModel,
        IAvailableDestinationsViewModel
    {
        private IAvailableDestinationsService _availableDestinationsService;
        private IDestinationViewModelConverter _destinationViewModelConverter;

        #region --Commands--

        [Reactive]
        public ReactiveCommand<Unit, List<Destination>> FetchDestinationsCommand { get; private set; }
        [Reactive]
        public ReactiveCommand<Unit, List<Destination>> RefreshDestinationsCommand { get; private set; }

        #endregion


        public AvailableDestinationsViewModel(
            string firstName,
            IAvailableDestinationsService availableDestinationsService = null,
            IDestinationViewModelConverter destinationViewModelConverter = null,
            ILogoutPageViewModelInitializer logoutPageViewModelInitializer = null)
        {
            // These placeholder commands return empty lists, so both properties hold a command
            // before the initialization chain replaces them.
            FetchDestinationsCommand = ReactiveCommand.Create(() => new List<Destination>());
            RefreshDestinationsCommand = ReactiveCommand.Create(() => new List<Destination>());

            FirstName = firstName;

            // Only a null firstName falls back to the stub name; an empty string is formatted as
            // given.
            Header = string.Format(
                AppResources.AvailableDestinationsHeaderFormat,
                (FirstName ?? AppResources.AvailableDestinationsHeaderNameStub));

            // Only the merged pipeline below edits this local list, and consumers see it through a
            // stream kept in DestinationViewModelComparer order.
            var destinationViewModelsCache = new SourceList<DestinationViewModel>();
            DestinationViewModels =
                destinationViewModelsCache.Connect()
                    .Sort(new DestinationViewModelComparer());

            // PublishLast with PermanentConnect starts this chain once, here in the constructor,
            // and replays its final notification to later subscribers. Each activation therefore
            // waits for it without rerunning the initializer.
            var creationInit =
                (logoutPageViewModelInitializer ?? Locator.Current.GetService<ILogoutPageViewModelInitializer>())
                    .InitializeAsync(this)
                    .ObserveOn(RxApp.TaskpoolScheduler)
                    .Do(_ =>
                    {
                        // Injected services take precedence; otherwise they come from the Splat
                        // locator, resolved on the task pool scheduler.
                        _availableDestinationsService = 
                            availableDestinationsService ??
                            Locator.Current.GetService<IAvailableDestinationsService>();

                        _destinationViewModelConverter =
                            destinationViewModelConverter ??
                            Locator.Current.GetService<IDestinationViewModelConverter>();                        
                    })  
                    .ObserveOn(RxApp.MainThreadScheduler)
                    .Do(_ =>
                    {
                        // The real commands are created on the main thread, and the [Reactive]
                        // setters let bindings pick up the new instances.
                        // LogoutService.CancellationToken is read inside the lambda, so each
                        // execution uses the token current at that moment.
                        FetchDestinationsCommand =
                            ReactiveCommand.CreateFromObservable(() =>
                                _availableDestinationsService.FetchDestinations(LogoutService.CancellationToken));

                        RefreshDestinationsCommand =
                            ReactiveCommand.CreateFromObservable(() =>
                                _availableDestinationsService.FetchAndUpdateDestinations(LogoutService.CancellationToken));
                    })
                    .ObserveOn(RxApp.TaskpoolScheduler)
                    .Do(_ =>
                    {
                        // Observing ThrownExceptions keeps command failures out of ReactiveUI's
                        // default exception handler. Each error goes to ExceptionService first and
                        // is then logged.
                        FetchDestinationsCommand
                            .ThrownExceptions
                            .Do(e => ExceptionService.Handle(e))
                            .Subscribe(e =>
                                LoggingService.Error(e, "Destinations fetch failed"));

                        FetchDestinationsCommand
                            .Subscribe(_ => LoggingService
                                .Information("Destinations are fetched"));

                        RefreshDestinationsCommand
                            .ThrownExceptions
                            .Do(e => ExceptionService.Handle(e))
                            .Subscribe(e =>
                                LoggingService.Error(e, "Destinations refresh failed"));

                        RefreshDestinationsCommand
                            .Subscribe(_ => LoggingService
                                .Information("Destinations are refreshed"));

                        // Results from both commands share one path: they are converted, moved to
                        // the main thread, and diffed into the cache with the equality comparer.
                        // For example, if the cache holds A,B and a fetch returns B,C, then A is
                        // removed, C is added and B stays.
                        FetchDestinationsCommand
                            .Merge(RefreshDestinationsCommand)
                            .Select(ToViewModels)
                            .ObserveOn(RxApp.MainThreadScheduler)
                            .Do(destinationViewModels =>
                                destinationViewModelsCache.EditDiff(
                                    destinationViewModels,
                                    new DestinationViewModelEqualityComparer()))
                            .Subscribe();
                    })
                    .PublishLast()
                    .PermanentConnect();


            // A reactivation subscribes to the replayed init result again, so every activation
            // triggers a fresh fetch once initialization has completed.
            this.WhenActivated(disposables =>
            {
                // The Catch keeps a fetch error from faulting this subscription; the same error
                // still reaches ThrownExceptions and is logged there. Disposing on deactivation
                // drops any pending subscription.
                creationInit
                    .ObserveOn(RxApp.TaskpoolScheduler)
                    .Do(_ =>
                        FetchDestinationsCommand
                            .Execute()
                            .Catch<List<Destination>, Exception>(_ => Observable.Return(new List<Destination>()))
                            .Subscribe()
                            .DisposeWith(disposables))
                    .Subscribe()
                    .DisposeWith(disposables);
            });
        }

        #region --Public properties--

        public string FirstName { get; }

        /// <summary>
        /// This is a sorted change-set stream over the cache, and it emits diffs rather than whole
        /// lists.
        /// </summary>
        public IObservable<IChangeSet<DestinationViewModel>> DestinationViewModels { get; }

        public string Header { get; }

        #endregion


        #region --Private services--

        /// <summary>
        /// The constructor assigns none of these services; handlers read them at the moment they
        /// run, not when they are wired.
        /// </summary>
        [Reactive]
        public ILoggingService LoggingService { get; set; }
        [Reactive]
        public IExceptionService ExceptionService { get; set; }
        [Reactive]
        public INavigationServiceFactory NavigationServiceFactory { get; set; }
        [Reactive]
        public ILogoutService LogoutService { get; set; }

        #endregion


        #region --Private Helpers--

        /// <summary>
        /// Select is lazy, so the converter runs only when EditDiff enumerates the result, after
        /// the cached _destinationViewModelConverter has been set.
        /// </summary>
        private IEnumerable<DestinationViewModel> ToViewModels(IEnumerable<Destination> destinations) =>
            destinations.Select(x => _destinationViewModelConverter.ToDestinationViewModel(x));

        #endregion
    }
}
