/*
 * Represents one destination row: it stores the identity, company and type, and exposes the
 * scanned-item count as a converted string. Its command navigates to a recognition view model
 * built for this destination. Dependencies that are not passed in are resolved from the Splat
 * locator and live on only inside the command and subscription closures. Both successful and
 * failed navigations are logged.
 */
using ReactiveUI;
using Recognizer.Converters.Interfaces;
using Recognizer.Factory.Interfaces;
using Recognizer.Models;
using Recognizer.Services.Interfaces;
using Recognizer.ViewModels.Interfaces;
using Splat;
using System;
using System.Reactive;
using System.Reactive.Linq;

namespace Recognizer.ViewModels
{
    public class DestinationViewModel : ReactiveObject
    {
        public DestinationViewModel(
            string id,
            string name,
            int itemsScanned,
            Company company,
            DestinationType type,
            IScannedItemsConverter scannedItemsConverter = null,
            INavigationServiceFactory navigationServiceFactory = null,
            ILoggingService loggingService = null,
            IViewModelFactory viewModelFactory = null)
        {
            Id = id;
            Name = name;
            Company = company;
            Type = type;

            scannedItemsConverter = scannedItemsConverter ?? Locator.Current.GetService<IScannedItemsConverter>();
            navigationServiceFactory = navigationServiceFactory ?? Locator.Current.GetService<INavigationServiceFactory>();
            loggingService = loggingService ?? Locator.Current.GetService<ILoggingService>();
            viewModelFactory = viewModelFactory ?? Locator.Current.GetService<IViewModelFactory>();

            // The raw count is not stored as a property; the closure of StartRecognitionCommand
            // still captures it for the recognition view model.
            ScannedItems = scannedItemsConverter.ToString(itemsScanned);

            // Each execution creates a fresh navigation service and recognition view model.
            // Company.Id is read only when the command runs, so a null Company fails then, not at
            // construction.
            StartRecognitionCommand =
                ReactiveCommand.CreateFromObservable(() =>
                    navigationServiceFactory.Create()
                        .Navigate<IRecognitionViewModel>(viewModelFactory.CreateRecognitionViewModel(
                            Company.Id, Id, Name, itemsScanned)));

            // The success log uses a structured template, so the company and destination names are
            // passed as separate arguments.
            StartRecognitionCommand
                .Subscribe(_ =>
                    loggingService.Information(
                        "Navigating to the recognition for {companyName} destination {destinationName}",
                        Company.Name, Name));

            // Observing ThrownExceptions keeps navigation failures away from ReactiveUI's default
            // handler; this message interpolates the names straight into its text.
            StartRecognitionCommand
                .ThrownExceptions
                .Subscribe(e => loggingService.Error(e,
                    $"Failed navigation to the recognition for {Company.Name} destination {Name}"));
        }

        public string Id { get; }

        public string Name { get; }

        public string ScannedItems { get; }

        public Company Company { get; }

        public DestinationType Type { get; }

        public ReactiveCommand<Unit, Unit> StartRecognitionCommand { get; }
    }
}
