/*
 * Starts the camera preview once a capture session is configured, and releases the shared camera
 * lock whether configuration succeeds or fails.
 */
using System.Threading;
using Android.Hardware.Camera2;
using Android.OS;
using Android.Views;
using Recognizer.Android.Views;

namespace Recognizer.Android.Services
{
    public class CameraCaptureStateCallback : CameraCaptureSession.StateCallback
    {
        private readonly CameraDevice _cameraDevice;
        private readonly AutoFitTextureView _cameraView;
        private readonly Handler _cameraHandler;
        private readonly SemaphoreSlim _cameraLock;

        public CameraCaptureStateCallback(CameraDevice cameraDevice, AutoFitTextureView cameraView, Handler cameraHandler, SemaphoreSlim cameraLock)
        {
            _cameraDevice = cameraDevice;
            _cameraView = cameraView;
            _cameraHandler = cameraHandler;
            _cameraLock = cameraLock;
        }

        public CameraCaptureSession Session { get; private set; }

        public override void OnConfigured(CameraCaptureSession session)
        {
            // Kept so the camera service can reach the live session.
            Session = session;

            CaptureRequest.Builder builder = _cameraDevice.CreateCaptureRequest(CameraTemplate.Preview);

            builder.AddTarget(new Surface(_cameraView.SurfaceTexture));
            CaptureRequest captureRequest = builder.Build();

            // Repeats the preview request into the view's surface until the session closes; no
            // capture listener is attached, and callbacks go to the camera handler.
            Session.SetRepeatingRequest(captureRequest, null, _cameraHandler);

            _cameraLock.Release();
        }

        public override void OnConfigureFailed(CameraCaptureSession session)
        {
            // The lock is released on failure too, so it is freed whatever the outcome.
            session.Close();

            _cameraLock.Release();
        }
    }
}
