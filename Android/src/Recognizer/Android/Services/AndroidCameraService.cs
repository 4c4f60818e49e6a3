/*
 * Opens the device's back camera into a texture view and turns the current preview frame into a
 * JPEG photo. InitializeCameraView picks the camera and a preview size, then opens it through a
 * CameraStateCallback. That callback creates a capture session whose own callback starts the
 * repeating preview request, and all camera callbacks run on a dedicated handler thread. TakePhoto
 * needs the callback to exist and reads the bitmap from its view. Dispose closes the camera and
 * stops the thread.
 */
using System;
using System.IO;
using System.Linq;
using System.Reactive.Linq;
using System.Reactive.Subjects;
using System.Threading;
using Android.Content;
using Android.Graphics;
using Android.Hardware.Camera2;
using Android.Hardware.Camera2.Params;
using Android.Media;
using Android.OS;
using Android.Runtime;
using Android.Util;
using Android.Views;
using Java.Lang;
using Plugin.CurrentActivity;
using Recognizer.Android.Models;
using Recognizer.Android.Services.Interfaces;
using Recognizer.Android.Views;
using Recognizer.Extensions;
using Recognizer.Models;
using Recognizer.Services.Interfaces;
using ReactiveUI;
using Thread = Java.Lang.Thread;

namespace Recognizer.Android.Services
{
    public class AndroidCameraService : Java.Lang.Object, IAndroidCameraService
    {
        /// <summary>
        /// Bound to CameraThread's looper; camera open, session and repeating-request callbacks are
        /// delivered on it.
        /// </summary>
        private readonly Handler _cameraHandler;

        private CameraStateCallback _cameraStateCallback;

        private readonly ReplaySubject<Image> _images = new ReplaySubject<Image>();

        public AndroidCameraService()
        {
            CameraThread = new HandlerThread("CameraThread");
            CameraThread.Start();

            _cameraHandler = new Handler(CameraThread.Looper);
        }

        /// <summary>
        /// Null until OpenCamera has run; the device itself is set only once the camera reports it
        /// opened.
        /// </summary>
        public CameraDevice Camera => _cameraStateCallback?.Camera;

        public CameraCaptureSession Session => _cameraStateCallback?.CameraCaptureSessionCallback?.Session;

        public HandlerThread CameraThread { get; }

        public void InitializeCameraView(AutoFitTextureView cameraView, SemaphoreSlim cameraLock)
        {
            Context context = CrossCurrentActivity.Current.AppContext;
            var cameraManager = context.GetSystemService(Context.CameraService) as CameraManager;
            if (cameraManager == null)
            {
                return;
            }

            // Returns without opening anything when no suitable camera exists.
            CameraDetails camera = GetBackCamera(cameraManager);
            if (camera == null)
            {
                return;
            }

            global::Android.Util.Size previewSize = GetPreviewOutputSize(cameraView.Display, camera.Characteristics);

            cameraView.SetAspectRatio(previewSize.Width, previewSize.Height);
            // The open is queued on the view's UI thread; cameraLock goes to the callbacks, which
            // release it when session setup succeeds or any step fails.
            cameraView.Post(() =>
            {
                OpenCamera(cameraManager, camera, new CameraStateCallback(cameraView, _cameraHandler, previewSize, cameraLock));
            });
        }//InitializeCameraView()

        private static CameraDetails GetBackCamera(CameraManager cameraManager)
        {
            // Picks the first camera that faces back and reports the backward-compatible
            // capability; null when none does.
            return cameraManager
                .GetCameraIdList()
                .Select(cameraId => new CameraDetails(cameraId, cameraManager.GetCameraCharacteristics(cameraId)))
                .FirstOrDefault(camera =>
                {
                    var characteristics = camera.Characteristics;
                    var availableLensCapabilities = characteristics.Get(CameraCharacteristics.RequestAvailableCapabilities).ToArray<int>();
                    var currentCameraLens = (int)characteristics.Get(CameraCharacteristics.LensFacing);

                    return availableLensCapabilities != null && availableLensCapabilities.Contains((int)RequestAvailableCapabilities.BackwardCompatible) && currentCameraLens == (int)LensFacing.Back;
                });
        }//GetBackCamera()

        private static readonly SmartSize Size1080P = new SmartSize(1920, 1080);

        /// <summary>
        /// Takes the largest output size, by area, whose long and short sides both fit the screen
        /// capped at 1080p. Example: a 2340x1080 screen is capped to 1920x1080, and from 4032x3024,
        /// 1920x1080 and 1280x720 the first that fits is 1920x1080. First throws when no size fits.
        /// </summary>
        private static global::Android.Util.Size GetPreviewOutputSize(Display display, CameraCharacteristics characteristics)
        {
            SmartSize screenSize = GetDisplaySmartSize(display);

            bool hdScreen = screenSize.Long >= Size1080P.Long || screenSize.Short >= Size1080P.Short;
            SmartSize maxSize = hdScreen ? Size1080P : screenSize;

            var config = (StreamConfigurationMap)characteristics.Get(CameraCharacteristics.ScalerStreamConfigurationMap);
            global::Android.Util.Size[] allSizes = config.GetOutputSizes(Class.FromType(typeof(SurfaceTexture)));

            return allSizes
                .OrderByDescending(size => size.Height * size.Width)
                .Select(size => new SmartSize(size.Width, size.Height))
                .First(size => size.Long <= maxSize.Long && size.Short <= maxSize.Short)
                .Size;
        }//GetPreviewOutputSize()

        private void OpenCamera(CameraManager cameraManager, CameraDetails cameraDetails,
            CameraStateCallback cameraStateCallback)
        {
            _cameraStateCallback = cameraStateCallback;

            cameraManager.OpenCamera(
                cameraDetails.Id,
                _cameraStateCallback,
                _cameraHandler);
        }

        private static SmartSize GetDisplaySmartSize(Display display)
        {
            var outPoint = new Point();
            // GetRealSize gives the full physical display size; SmartSize then makes it
            // independent of orientation.
            display.GetRealSize(outPoint);
            return new SmartSize(outPoint.X, outPoint.Y);
        }

        public IObservable<MediaFile> TakePhoto(PhotoCaptureConfiguration configuration)
        {
            if (_cameraStateCallback == null)
            {
                throw new System.Exception("Camera is not open.");
            }

            // The crop and JPEG encoding run on the task pool; PublishLast shares the single
            // resulting MediaFile with subscribers once connected.
            return Observable.Return(_cameraStateCallback.CameraView.Bitmap, RxApp.TaskpoolScheduler) //Bitmap of the image is null when accessed from main thread?
                .Select(bitmap =>
                {
                    AutoFitTextureView textureView = _cameraStateCallback.CameraView;

                    // Keeps the top-left region and trims the view's cropped pixels from the right
                    // and bottom: a 1080x1920 bitmap with 120 px cropped vertically becomes
                    // 1080x1800.
                    Bitmap cropedBitmap = Bitmap.CreateBitmap(bitmap, 0, 0,
                        (bitmap.Width - textureView.CroppedHorizontallyPx), (bitmap.Height - textureView.CroppedVerticallyPx));

                    return cropedBitmap;
                })
                .Select(bitmap =>
                {
                    using (var memoryStream = new MemoryStream())
                    {
                        // Quality comes from the configuration and is the JPEG quality Compress
                        // expects, 0 to 100.
                        bitmap.Compress(Bitmap.CompressFormat.Jpeg, configuration.Quality, memoryStream);
                        return memoryStream.ToArray();
                    }
                })
                .Select(imageBytes => new MediaFile(imageBytes))
                .PublishLast()
                .PermanentConnect();
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing)
            {
                _images?.Dispose();
                Camera?.Close();
                // QuitSafely lets already-queued camera messages run before the thread stops.
                CameraThread.QuitSafely();
            }
            base.Dispose(disposing);
        }
    }
}
