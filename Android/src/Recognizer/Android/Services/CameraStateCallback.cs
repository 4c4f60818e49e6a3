/*
 * Handles camera device state. On open it sizes the view's texture buffer to the chosen preview
 * size and creates a capture session on that surface, handing over to a
 * CameraCaptureStateCallback. On disconnect or error it closes the device and releases the shared
 * lock; otherwise the session callback releases it.
 */
using System.Collections.Generic;
using System.Threading;
using Android.Hardware.Camera2;
using Android.OS;
using Android.Util;
using Android.Views;
using Recognizer.Android.Views;

namespace Recognizer.Android.Services
{
    public class CameraStateCallback : CameraDevice.StateCallback
    {
        private readonly Handler _cameraHandler;
        private readonly Size _previewSize;
        private readonly SemaphoreSlim _cameraLock;

        public CameraStateCallback(AutoFitTextureView cameraView, Handler cameraHandler, Size previewSize, SemaphoreSlim cameraLock)
        {
            CameraView = cameraView;
            _cameraHandler = cameraHandler;
            _previewSize = previewSize;
            _cameraLock = cameraLock;
        }

        /// <summary>
        /// Null until OnOpened runs.
        /// </summary>
        public CameraCaptureStateCallback CameraCaptureSessionCallback { get; private set; }

        public AutoFitTextureView CameraView { get; }
        public CameraDevice Camera { get; private set; }

        public override void OnDisconnected(CameraDevice camera)
        {
            camera.Close();

            _cameraLock.Release();
        }

        public override void OnError(CameraDevice camera, CameraError error)
        {
            camera.Close();

            _cameraLock.Release();
        }

        public override void OnOpened(CameraDevice camera)
        {
            // Stored before the session is created so the service's Camera property can close it
            // later.
            Camera = camera;

            // Set before the surface is created so frames stream at the chosen preview size, e.g.
            // 1920x1080.
            CameraView.SurfaceTexture.SetDefaultBufferSize(_previewSize.Width, _previewSize.Height);

            CameraCaptureSessionCallback = new CameraCaptureStateCallback(Camera, CameraView, _cameraHandler, _cameraLock);

            camera.CreateCaptureSession(
                new List<Surface>
                {
                    new Surface(CameraView.SurfaceTexture)
                },
                CameraCaptureSessionCallback,
                _cameraHandler);
        }
    }
}
