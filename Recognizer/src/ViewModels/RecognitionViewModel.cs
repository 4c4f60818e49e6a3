/*
 * Drives a photo-scanning screen. Once the logout page initializer emits, it builds the camera
 * command, replaces the placeholder command with it, and wires each photo through cropping, user
 * confirmation, OCR upload and a running item count. Each photo is cropped to the capture frame
 * set by the view and shown through the PhotoConfirmation interaction. Only confirmed photos go,
 * with the chosen tag, to the OCR service. IsPhotoUploading is raised while photos pass the upload
 * stage. Errors go to ExceptionService without ending the pipeline.
 */
using System;
using System.Reactive;
using System.Reactive.Linq;
using Recognizer.Converters.Interfaces;
using Recognizer.Extensions;
using Recognizer.Factory.Interfaces;
using Recognizer.Initializer.Interfaces;
using Recognizer.Models;
using Recognizer.Services.Interfaces;
using Recognizer.ViewModels.Interfaces;
using ReactiveUI;
using ReactiveUI.Fody.Helpers;
using Splat;

namespace Recognizer.ViewModels
{
    public class RecognitionViewModel : BaseViewModel, IRecognitionViewModel
    {
        public RecognitionViewModel(string companyId,
            string destinationId,
            string destinationName,
            int itemsScanned,
            IScannedItemsConverter scannedItemsConverter = null,
            ILogoutPageViewModelInitializer pageViewModelInitializer = null,
            ICameraService cameraService = null,
            IOcrService ocrService = null,
            IScanService scanService = null,
            IImageService imageService = null)
        {
            CompanyId = companyId;
            DestinationId = destinationId;
            DestinationName = destinationName;
            ItemsScanned = itemsScanned;
            scannedItemsConverter ??= Locator.Current.GetService<IScannedItemsConverter>();
            cameraService ??= Locator.Current.GetService<ICameraService>();
            ocrService ??= Locator.Current.GetService<IOcrService>();
            scanService ??= Locator.Current.GetService<IScanService>();
            imageService ??= Locator.Current.GetService<IImageService>();
            ScannedItems = scannedItemsConverter.ToString(ItemsScanned);
            ScannedTags = scanService.ScannedTags;
            // Placeholder command that returns an empty photo, so the view can bind before
            // initialization; it is replaced when the initializer emits.
            TakePhotoCommand = ReactiveCommand.Create<MediaFile>(() => new MediaFile(new byte[] { }));
            PhotoConfirmation = new Interaction<PhotoRequest, PhotoConfirmation>();
            pageViewModelInitializer ??= Locator.Current.GetService<ILogoutPageViewModelInitializer>();
            // The camera command is built on the task pool but assigned on the main thread, so the
            // change notification of the Reactive property reaches the bindings there.
            pageViewModelInitializer!
                .InitializeAsync(this)
                .ObserveOn(RxApp.TaskpoolScheduler)
                .Select(_ => ReactiveCommand.CreateFromObservable(() => cameraService.TakePhoto(new PhotoCaptureConfiguration()),
                    Observable.Return(cameraService != null)))
                .Do(takePhotoCommand =>
                {
                    // Capture failures surface on ThrownExceptions instead of ending the command;
                    // they are handed to ExceptionService and logged.
                    takePhotoCommand
                        .ThrownExceptions
                        .Do(e => ExceptionService.Handle(e))
                        .Subscribe(e => LoggingService.Information("Photo failed."));
                    takePhotoCommand
                        .ObserveOn(RxApp.TaskpoolScheduler)
                        .SelectMany(photo => Observable.Defer(() =>
                        {
                            // The capture frame properties are read when each photo is processed,
                            // so the crop follows the frame the view set most recently.
                            byte[] croppedPhotoBytes = imageService.Crop(photo,
                                new System.Drawing.Rectangle(CaptureFrameX, CaptureFrameY, CaptureFrameWidth, CaptureFrameHeight));
                            // The view receives both the full and the cropped bytes. Unconfirmed
                            // photos are filtered out, and a confirmed one continues as the
                            // cropped image with the tag the user picked.
                            return PhotoConfirmation
                                .Handle(new PhotoRequest(photo.Bytes, croppedPhotoBytes))
                                .Where(confirmation => confirmation.Confirmed)
                                .Select(confirmation => (new MediaFile(croppedPhotoBytes), confirmation.Tag));
                        }).Catch<(MediaFile, PhysicalTag), Exception>(e =>
                        {
                            // A failed crop or confirmation drops this photo only, so the pipeline
                            // stays alive for the next one.
                            ExceptionService.Handle(e);

                            return Observable.Empty<(MediaFile, PhysicalTag)>();
                        }))
                        .ObserveOn(RxApp.MainThreadScheduler)
                        .Do(_ => IsPhotoUploading = true)
                        .ObserveOn(RxApp.TaskpoolScheduler)
                        .SelectMany(photoWithBarcode =>
                        {
                            var (photo, tag) = photoWithBarcode;

                            // SelectMany starts a separate recognition for each confirmed photo,
                            // so several uploads can be in flight at once.
                            return ocrService.Recognize(CompanyId, DestinationId, tag, photo, LogoutService.CancellationToken)
                                .ObserveOn(RxApp.MainThreadScheduler)
                                .Do(_ =>
                                {
                                    // The count rises only when recognition yields a value, and it
                                    // runs on the main thread because ScannedItems is bound; for
                                    // example, 4 becomes 5 and the converter text is refreshed.
                                    ItemsScanned++;
                                    ScannedItems = scannedItemsConverter.ToString(ItemsScanned);
                                })
                                .Catch<Unit, Exception>(e =>
                                {
                                    ExceptionService.Handle(e);

                                    // A failed recognition is replaced by a single Unit, so the
                                    // next step still clears IsPhotoUploading and the pipeline
                                    // survives.
                                    return Observable.Return(Unit.Default);
                                });
                        })
                        .ObserveOn(RxApp.MainThreadScheduler)
                        .Do(_ => IsPhotoUploading = false)
                        .Subscribe(_ => LoggingService.Information("Photo taken."));
                })
                .ObserveOn(RxApp.MainThreadScheduler)
                .Do(takePhotoCommand => TakePhotoCommand = takePhotoCommand)
                .PublishLast()
                .PermanentConnect();
        }

        public string CompanyId { get; }

        public string DestinationId { get; }

        public string DestinationName { get; }

        /// <summary>
        /// This setter raises no change notification; the view sees count changes through
        /// ScannedItems.
        /// </summary>
        public int ItemsScanned { get; set; }

        public IObservable<PhysicalTag> ScannedTags { get; }

        [Reactive]
        public string ScannedItems { get; set; }

        /// <summary>
        /// Capture frame rectangle set by the view and read each time a photo is cropped.
        /// </summary>
        [Reactive]
        public int CaptureFrameX { get; set; }

        [Reactive]
        public int CaptureFrameY { get; set; }

        [Reactive]
        public int CaptureFrameWidth { get; set; }

        [Reactive]
        public int CaptureFrameHeight { get; set; }

        #region Commands

        /// <summary>
        /// Holds the placeholder until initialization swaps in the camera command, which is why it
        /// has a private setter and change notification.
        /// </summary>
        [Reactive]
        public ReactiveCommand<Unit, MediaFile> TakePhotoCommand { get; private set; }

        public Interaction<PhotoRequest, PhotoConfirmation> PhotoConfirmation { get; }

        #endregion

        [Reactive]
        public bool IsPhotoUploading { get; private set; }

        /// <summary>
        /// These service properties are not set in the constructor, but the pipeline reads them
        /// when photos or errors arrive, so they must be non-null by then.
        /// </summary>
        [Reactive]
        public IExceptionService ExceptionService { get; set; }

        public INavigationServiceFactory NavigationServiceFactory { get; set; }

        public ILoggingService LoggingService { get; set; }

        [Reactive]
        public ILogoutService LogoutService { get; set; }
    }
}
