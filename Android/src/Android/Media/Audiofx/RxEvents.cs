/*
 * Turns the .NET events of several Android platform objects into Rx IObservable streams. Each
 * namespace has a static EventExtensions class whose Events() extension wraps the instance in a
 * small wrapper object. Each wrapper property calls Observable.FromEvent with a conversion lambda,
 * an add lambda and a remove lambda. No handler is attached to the platform object until someone
 * subscribes, and disposing the subscription detaches it. Every conversion drops the sender and
 * pushes only the event args, so observers that need the source must keep their own reference to
 * it.
 */
using System;
using Android.Hardware;
using Android.Media.Audiofx;

namespace Android.Media.Audiofx
{
    /// <summary>
    /// Event wrapper for a PresetReverb. The base constructor receives the same instance, and this
    /// class adds the reverb's Parameter event on top of it.
    /// </summary>
    public class RxPresetReverbEvents : RxAudioEffectEvents
    {
        /// <summary>
        /// Typed reference to the wrapped reverb, kept so Parameter can reach the
        /// PresetReverb-specific event. Because it is readonly, every observable built by this
        /// wrapper targets the same instance.
        /// </summary>
        private readonly PresetReverb _data;
        /// <summary>
        /// This constructor does no null check of its own. If null reaches the field, the failure
        /// shows up only as a NullReferenceException when a subscription runs the add lambda.
        /// </summary>
        public RxPresetReverbEvents(PresetReverb data)
            : base(data)
        {
            _data = data;
        }

        /// <summary>
        /// An expression-bodied getter, so every read builds a new observable. Nothing is attached
        /// to the reverb until Subscribe, and disposing a subscription runs the -= lambda to detach
        /// that subscription's handler.
        /// </summary>
        public System.IObservable<global::Android.Media.Audiofx.PresetReverb.ParameterChangeEventArgs> Parameter => System.Reactive.Linq.Observable.FromEvent<global::System.EventHandler<global::Android.Media.Audiofx.PresetReverb.ParameterChangeEventArgs>, global::Android.Media.Audiofx.PresetReverb.ParameterChangeEventArgs>(
            eventHandler =>
            {
                // Converts the Rx OnNext callback into the EventHandler the event expects. The
                // sender is discarded, so observers see only the ParameterChangeEventArgs.
                return (sender, e) => eventHandler(e);
            },
            x => _data.Parameter += x,
            x => _data.Parameter -= x
        );

    }

    /// <summary>
    /// Same shape as the reverb wrapper, but over a Virtualizer. The base constructor gets the
    /// instance and this class adds the Parameter stream.
    /// </summary>
    public class RxVirtualizerEvents : RxAudioEffectEvents
    {
        /// <summary>
        /// Typed reference used only by Parameter below; it holds the same object handed to the
        /// base constructor.
        /// </summary>
        private readonly Virtualizer _data;
        public RxVirtualizerEvents(Virtualizer data)
            : base(data)
        {
            _data = data;
        }

        /// <summary>
        /// Stays silent until subscribed. An undisposed subscription leaves its handler registered
        /// on the virtualizer.
        /// </summary>
        public System.IObservable<global::Android.Media.Audiofx.Virtualizer.ParameterChangeEventArgs> Parameter => System.Reactive.Linq.Observable.FromEvent<global::System.EventHandler<global::Android.Media.Audiofx.Virtualizer.ParameterChangeEventArgs>, global::Android.Media.Audiofx.Virtualizer.ParameterChangeEventArgs>(
            eventHandler =>
            {
                // Keeps only the args. Two virtualizers observed through separate wrappers cannot
                // be told apart from the values alone.
                return (sender, e) => eventHandler(e);
            },
            x => _data.Parameter += x,
            x => _data.Parameter -= x
        );

    }
}

namespace Android.Hardware
{
    /// <summary>
    /// The one extension here carries Obsolete, so each call site compiles with a warning showing
    /// the message below.
    /// </summary>
    public static class EventExtensions
    {
        [Obsolete("This class is obsoleted in this android platform")]
        public static RxCameraEvents Events(this Camera item)
        {
            // Each call returns a fresh wrapper, so calling Events() twice on one camera gives two
            // independent objects.
            return new RxCameraEvents(item);
        }
    }

    /// <summary>
    /// The whole wrapper type is marked Obsolete as well, so naming RxCameraEvents directly also
    /// raises the warning.
    /// </summary>
    [Obsolete("This class is obsoleted in this android platform")]
    public class RxCameraEvents
    {
        private readonly Camera _data;
        public RxCameraEvents(Camera data)
        {
            _data = data;
        }

        /// <summary>
        /// Face detection stream. The handler is added to the camera on subscribe and removed on
        /// disposal, so a subscription that is never disposed keeps the camera holding a handler
        /// that references the observer.
        /// </summary>
        public System.IObservable<global::Android.Hardware.Camera.FaceDetectionEventArgs> FaceDetection => System.Reactive.Linq.Observable.FromEvent<global::System.EventHandler<global::Android.Hardware.Camera.FaceDetectionEventArgs>, global::Android.Hardware.Camera.FaceDetectionEventArgs>(
            eventHandler =>
            {
                // Forwards only FaceDetectionEventArgs and drops the camera sender.
                return (sender, e) => eventHandler(e);
            },
            x => _data.FaceDetection += x,
            x => _data.FaceDetection -= x
        );

        /// <summary>
        /// Zoom change stream, wired the same way as FaceDetection but to the ZoomChange event.
        /// </summary>
        public System.IObservable<global::Android.Hardware.Camera.ZoomChangeEventArgs> ZoomChange => System.Reactive.Linq.Observable.FromEvent<global::System.EventHandler<global::Android.Hardware.Camera.ZoomChangeEventArgs>, global::Android.Hardware.Camera.ZoomChangeEventArgs>(
            eventHandler =>
            {
                return (sender, e) => eventHandler(e);
            },
            x => _data.ZoomChange += x,
            x => _data.ZoomChange -= x
        );

    }
}

namespace Android.Graphics
{
    /// <summary>
    /// Two overloads of Events(); the compiler picks one by the receiver's static type,
    /// ImageDecoder or SurfaceTexture.
    /// </summary>
    public static class EventExtensions
    {
        public static RxImageDecoderEvents Events(this ImageDecoder item)
        {
            return new RxImageDecoderEvents(item);
        }

        public static RxSurfaceTextureEvents Events(this SurfaceTexture item)
        {
            return new RxSurfaceTextureEvents(item);
        }
    }

    /// <summary>
    /// Wraps an ImageDecoder and has no base wrapper, so PartialImage is its only stream.
    /// </summary>
    public class RxImageDecoderEvents
    {
        private readonly ImageDecoder _data;
        public RxImageDecoderEvents(ImageDecoder data)
        {
            _data = data;
        }

        /// <summary>
        /// Partial image stream. Each subscription adds its own handler to the decoder's
        /// PartialImage event.
        /// </summary>
        public System.IObservable<global::Android.Graphics.ImageDecoder.PartialImageEventArgs> PartialImage => System.Reactive.Linq.Observable.FromEvent<global::System.EventHandler<global::Android.Graphics.ImageDecoder.PartialImageEventArgs>, global::Android.Graphics.ImageDecoder.PartialImageEventArgs>(
            eventHandler =>
            {
                return (sender, e) => eventHandler(e);
            },
            x => _data.PartialImage += x,
            x => _data.PartialImage -= x
        );

    }
    /// <summary>
    /// Wraps a SurfaceTexture with a single FrameAvailable stream.
    /// </summary>
    public class RxSurfaceTextureEvents
    {
        private readonly SurfaceTexture _data;
        public RxSurfaceTextureEvents(SurfaceTexture data)
        {
            _data = data;
        }

        /// <summary>
        /// FromEvent calls OnNext from inside the attached handler, so observer work runs on the
        /// thread raising FrameAvailable. A slow observer delays whatever raised the event.
        /// </summary>
        public System.IObservable<global::Android.Graphics.SurfaceTexture.FrameAvailableEventArgs> FrameAvailable => System.Reactive.Linq.Observable.FromEvent<global::System.EventHandler<global::Android.Graphics.SurfaceTexture.FrameAvailableEventArgs>, global::Android.Graphics.SurfaceTexture.FrameAvailableEventArgs>(
            eventHandler =>
            {
                // The sender is dropped here, leaving observers with only FrameAvailableEventArgs.
                return (sender, e) => eventHandler(e);
            },
            x => _data.FrameAvailable += x,
            x => _data.FrameAvailable -= x
        );
    }
}

namespace Android.Gestures
{
    public static class EventExtensions
    {
        /// <summary>
        /// Returns the gesture-specific wrapper. Because it derives from the view group wrapper,
        /// the inherited streams are reachable from the same object.
        /// </summary>
        public static RxGestureOverlayViewEvents Events(this GestureOverlayView item)
        {
            return new RxGestureOverlayViewEvents(item);
        }
    }

    /// <summary>
    /// Extends Android.Views.RxViewGroupEvents, passing the overlay to its constructor, and adds
    /// seven gesture streams.
    /// </summary>
    public class RxGestureOverlayViewEvents : Android.Views.RxViewGroupEvents
    {
        /// <summary>
        /// Typed copy of the overlay, needed for the gesture events that the base type's parameter
        /// type does not expose.
        /// </summary>
        private readonly GestureOverlayView _data;

        public RxGestureOverlayViewEvents(GestureOverlayView data)
            : base(data)
        {
            _data = data;
        }

        /// <summary>
        /// Cancelled-gesture stream; it attaches to GestureCancelled only while subscribed.
        /// </summary>
        public System.IObservable<global::Android.Gestures.GestureOverlayView.GestureCancelledEventArgs> GestureCancelled => System.Reactive.Linq.Observable.FromEvent<global::System.EventHandler<global::Android.Gestures.GestureOverlayView.GestureCancelledEventArgs>, global::Android.Gestures.GestureOverlayView.GestureCancelledEventArgs>(
            eventHandler =>
            {
                return (sender, e) => eventHandler(e);
            },
            x => _data.GestureCancelled += x,
            x => _data.GestureCancelled -= x
        );

        /// <summary>
        /// Stream for GestureEnded.
        /// </summary>
        public System.IObservable<global::Android.Gestures.GestureOverlayView.GestureEndedEventArgs> GestureEnded => System.Reactive.Linq.Observable.FromEvent<global::System.EventHandler<global::Android.Gestures.GestureOverlayView.GestureEndedEventArgs>, global::Android.Gestures.GestureOverlayView.GestureEndedEventArgs>(
            eventHandler =>
            {
                return (sender, e) => eventHandler(e);
            },
            x => _data.GestureEnded += x,
            x => _data.GestureEnded -= x
        );

        /// <summary>
        /// Stream for the overlay's GestureEvent event. The property name matches the event name,
        /// not a shortened form.
        /// </summary>
        public System.IObservable<global::Android.Gestures.GestureOverlayView.GestureEventArgs> GestureEvent => System.Reactive.Linq.Observable.FromEvent<global::System.EventHandler<global::Android.Gestures.GestureOverlayView.GestureEventArgs>, global::Android.Gestures.GestureOverlayView.GestureEventArgs>(
            eventHandler =>
            {
                return (sender, e) => eventHandler(e);
            },
            x => _data.GestureEvent += x,
            x => _data.GestureEvent -= x
        );

        /// <summary>
        /// Stream for GesturePerformed, with the same subscribe-to-attach and dispose-to-detach
        /// lifetime as the others.
        /// </summary>
        public System.IObservable<global::Android.Gestures.GestureOverlayView.GesturePerformedEventArgs> GesturePerformed => System.Reactive.Linq.Observable.FromEvent<global::System.EventHandler<global::Android.Gestures.GestureOverlayView.GesturePerformedEventArgs>, global::Android.Gestures.GestureOverlayView.GesturePerformedEventArgs>(
            eventHandler =>
            {
                return (sender, e) => eventHandler(e);
            },
            x => _data.GesturePerformed += x,
            x => _data.GesturePerformed -= x
        );

        /// <summary>
        /// Stream for GestureStarted.
        /// </summary>
        public System.IObservable<global::Android.Gestures.GestureOverlayView.GestureStartedEventArgs> GestureStarted => System.Reactive.Linq.Observable.FromEvent<global::System.EventHandler<global::Android.Gestures.GestureOverlayView.GestureStartedEventArgs>, global::Android.Gestures.GestureOverlayView.GestureStartedEventArgs>(
            eventHandler =>
            {
                return (sender, e) => eventHandler(e);
            },
            x => _data.GestureStarted += x,
            x => _data.GestureStarted -= x
        );

        /// <summary>
        /// GesturingEnded is a separate event from GestureEnded, and each gets its own handler
        /// registration.
        /// </summary>
        public System.IObservable<global::Android.Gestures.GestureOverlayView.GesturingEndedEventArgs> GesturingEnded => System.Reactive.Linq.Observable.FromEvent<global::System.EventHandler<global::Android.Gestures.GestureOverlayView.GesturingEndedEventArgs>, global::Android.Gestures.GestureOverlayView.GesturingEndedEventArgs>(
            eventHandler =>
            {
                return (sender, e) => eventHandler(e);
            },
            x => _data.GesturingEnded += x,
            x => _data.GesturingEnded -= x
        );

        /// <summary>
        /// Stream for GesturingStarted, the counterpart of GesturingEnded above.
        /// </summary>
        public System.IObservable<global::Android.Gestures.GestureOverlayView.GesturingStartedEventArgs> GesturingStarted => System.Reactive.Linq.Observable.FromEvent<global::System.EventHandler<global::Android.Gestures.GestureOverlayView.GesturingStartedEventArgs>, global::Android.Gestures.GestureOverlayView.GesturingStartedEventArgs>(
            eventHandler =>
            {
                return (sender, e) => eventHandler(e);
            },
            x => _data.GesturingStarted += x,
            x => _data.GesturingStarted -= x
        );
    }
}

namespace Android.Drm
{
    public static class EventExtensions
    {
        /// <summary>
        /// Wraps a DrmManagerClient; no null check happens here or in the wrapper constructor.
        /// </summary>
        public static RxDrmManagerClientEvents Events(this DrmManagerClient item)
        {
            return new RxDrmManagerClientEvents(item);
        }
    }

    /// <summary>
    /// Exposes three DRM client event streams over one stored client.
    /// </summary>
    public class RxDrmManagerClientEvents
    {
        private readonly DrmManagerClient _data;
        public RxDrmManagerClientEvents(DrmManagerClient data)
        {
            _data = data;
        }

        /// <summary>
        /// Error stream. Failures are delivered as ordinary OnNext values carrying ErrorEventArgs,
        /// not as Rx OnError, so the sequence keeps running after a DRM error.
        /// </summary>
        public System.IObservable<global::Android.Drm.DrmManagerClient.ErrorEventArgs> Error => System.Reactive.Linq.Observable.FromEvent<global::System.EventHandler<global::Android.Drm.DrmManagerClient.ErrorEventArgs>, global::Android.Drm.DrmManagerClient.ErrorEventArgs>(
            eventHandler =>
            {
                return (sender, e) => eventHandler(e);
            },
            x => _data.Error += x,
            x => _data.Error -= x
        );

        /// <summary>
        /// Stream for the client's Event event; the property shares the event's name.
        /// </summary>
        public System.IObservable<global::Android.Drm.DrmManagerClient.EventEventArgs> Event => System.Reactive.Linq.Observable.FromEvent<global::System.EventHandler<global::Android.Drm.DrmManagerClient.EventEventArgs>, global::Android.Drm.DrmManagerClient.EventEventArgs>(
            eventHandler =>
            {
                return (sender, e) => eventHandler(e);
            },
            x => _data.Event += x,
            x => _data.Event -= x
        );

        /// <summary>
        /// Info stream, attached and detached per subscription like Error and Event.
        /// </summary>
        public System.IObservable<global::Android.Drm.DrmManagerClient.InfoEventArgs> Info => System.Reactive.Linq.Observable.FromEvent<global::System.EventHandler<global::Android.Drm.DrmManagerClient.InfoEventArgs>, global::Android.Drm.DrmManagerClient.InfoEventArgs>(
            eventHandler =>
            {
                return (sender, e) => eventHandler(e);
            },
            x => _data.Info += x,
            x => _data.Info -= x
        );
    }
}

namespace Android.Content
{
    public static class EventExtensions
    {
        /// <summary>
        /// Returns a clipboard wrapper whose only stream is PrimaryClipChanged.
        /// </summary>
        public static RxClipboardManagerEvents Events(this ClipboardManager item)
        {
            return new RxClipboardManagerEvents(item);
        }
    }

    public class RxClipboardManagerEvents
    {
        private readonly ClipboardManager _data;
        public RxClipboardManagerEvents(ClipboardManager data)
        {
            _data = data;
        }

        /// <summary>
        /// Non-generic case: the type arguments are EventHandler and EventArgs, so observers
        /// receive a plain EventArgs with no clip data. They must read the clipboard themselves.
        /// </summary>
        public System.IObservable<global::System.EventArgs> PrimaryClipChanged => System.Reactive.Linq.Observable.FromEvent<global::System.EventHandler, global::System.EventArgs>(
            eventHandler =>
            {
                // The lambda is typed as a non-generic EventHandler here, and its e is forwarded
                // unchanged.
                return (sender, e) => eventHandler(e);
            },
            x => _data.PrimaryClipChanged += x,
            x => _data.PrimaryClipChanged -= x
        );
    }
}

namespace Android.App
{
    /// <summary>
    /// Overloads by receiver type are resolved at compile time. For example, a DatePickerDialog
    /// held in a Dialog variable gets RxDialogEvents, not RxDatePickerDialogEvents.
    /// </summary>
    public static class EventExtensions
    {

        public static RxActionBarEvents Events(this ActionBar item)
        {
            return new RxActionBarEvents(item);
        }

        public static RxBuilderEvents Events(this AlertDialog.Builder item)
        {
            return new RxBuilderEvents(item);
        }

        public static RxDatePickerDialogEvents Events(this DatePickerDialog item)
        {
            return new RxDatePickerDialogEvents(item);
        }

        public static RxDialogEvents Events(this Dialog item)
        {
            return new RxDialogEvents(item);
        }

        /// <summary>
        /// Obsolete, so calls warn while still compiling; the same applies to the FragmentManager
        /// and Tab overloads below.
        /// </summary>
        [Obsolete("This class is obsoleted in this android platform")]
        public static RxFragmentBreadCrumbsEvents Events(this FragmentBreadCrumbs item)
        {
            return new RxFragmentBreadCrumbsEvents(item);
        }

        [Obsolete("This class is obsoleted in this android platform")]
        public static RxFragmentManagerEvents Events(this FragmentManager item)
        {
            return new RxFragmentManagerEvents(item);
        }

        /// <summary>
        /// Wraps a MediaRouteActionProvider; a new wrapper is created on each call.
        /// </summary>
        public static RxMediaRouteActionProviderEvents Events(this MediaRouteActionProvider item)
        {
            return new RxMediaRouteActionProviderEvents(item);
        }

        public static RxMediaRouteButtonEvents Events(this MediaRouteButton item)
        {
            return new RxMediaRouteButtonEvents(item);
        }

        public static RxSearchManagerEvents Events(this SearchManager item)
        {
            return new RxSearchManagerEvents(item);
        }

        /// <summary>
        /// Obsolete extension on the nested ActionBar.Tab type.
        /// </summary>
        [Obsolete("This class is obsoleted in this android platform")]
        public static RxTabEvents Events(this ActionBar.Tab item)
        {
            return new RxTabEvents(item);
        }

        /// <summary>
        /// Wraps a UiAutomation instance, following the same pattern as the other overloads.
        /// </summary>
        public static RxUiAutomationEvents Events(this UiAutomation item)
        {
            return new RxUiAutomationEvents(item);
        }

        public static RxWallpaperManagerEvents Events(this WallpaperManager item)
        {
            return new RxWallpaperManagerEvents(item);
        }
    }

    /// <summary>
    /// Wraps an ActionBar and exposes its menu visibility changes.
    /// </summary>
    public class RxActionBarEvents
    {
        private readonly ActionBar _data;
        public RxActionBarEvents(ActionBar data)
        {
            _data = data;
        }

        /// <summary>
        /// Emits MenuVisibilityEventArgs each time the bar raises MenuVisibility while a
        /// subscription is active.
        /// </summary>
        public System.IObservable<global::Android.App.ActionBar.MenuVisibilityEventArgs> MenuVisibility => System.Reactive.Linq.Observable.FromEvent<global::System.EventHandler<global::Android.App.ActionBar.MenuVisibilityEventArgs>, global::Android.App.ActionBar.MenuVisibilityEventArgs>(
            eventHandler =>
            {
                return (sender, e) => eventHandler(e);
            },
            x => _data.MenuVisibility += x,
            x => _data.MenuVisibility -= x
        );

    }

    /// <summary>
    /// Wraps an AlertDialog.Builder, but its streams carry AdapterView argument types because the
    /// builder's own events use them.
    /// </summary>
    public class RxBuilderEvents
    {
        private readonly AlertDialog.Builder _data;
        public RxBuilderEvents(AlertDialog.Builder data)
        {
            _data = data;
        }

        /// <summary>
        /// Item selection stream using AdapterView.ItemSelectedEventArgs; the sender is dropped
        /// like everywhere else.
        /// </summary>
        public System.IObservable<global::Android.Widget.AdapterView.ItemSelectedEventArgs> ItemSelected => System.Reactive.Linq.Observable.FromEvent<global::System.EventHandler<global::Android.Widget.AdapterView.ItemSelectedEventArgs>, global::Android.Widget.AdapterView.ItemSelectedEventArgs>(
            eventHandler =>
            {
                return (sender, e) => eventHandler(e);
            },
            x => _data.ItemSelected += x,
            x => _data.ItemSelected -= x
        );

        /// <summary>
        /// Marked obsolete in favour of NothingSelected below. It uses the non-generic
        /// EventHandler, so observers get a plain EventArgs.
        /// </summary>
        [Obsolete("Use NothingSelected event instead")]
        public System.IObservable<global::System.EventArgs> ItemSelectionCleared => System.Reactive.Linq.Observable.FromEvent<global::System.EventHandler, global::System.EventArgs>(
            eventHandler =>
            {
                return (sender, e) => eventHandler(e);
            },
            x => _data.ItemSelectionCleared += x,
            x => _data.ItemSelectionCleared -= x
        );

        /// <summary>
        /// NothingSelected stream, the non-obsolete counterpart for a cleared selection.
        /// </summary>
        public System.IObservable<global::Android.Widget.AdapterView.NothingSelectedEventArgs> NothingSelected => System.Reactive.Linq.Observable.FromEvent<global::System.EventHandler<global::Android.Widget.AdapterView.NothingSelectedEventArgs>, global::Android.Widget.AdapterView.NothingSelectedEventArgs>(
            eventHandler =>
            {
                return (sender, e) => eventHandler(e);
            },
            x => _data.NothingSelected += x,
            x => _data.NothingSelected -= x
        );
    }

    /// <summary>
    /// Extends RxDialogEvents, passing the date picker dialog to its constructor, so dialog streams
    /// and DateSet come from one wrapper.
    /// </summary>
    public class RxDatePickerDialogEvents : RxDialogEvents
    {
        /// <summary>
        /// Typed reference needed for DateSet, which the base type's parameter does not expose.
        /// </summary>
        private readonly DatePickerDialog _data;
        public RxDatePickerDialogEvents(DatePickerDialog data)
            : base(data)
        {
            _data = data;
        }

        /// <summary>
        /// Emits DateSetEventArgs whenever the dialog raises DateSet during a subscription;
        /// disposing the subscription removes the handler.
        /// </summary>
        public System.IObservable<global::Android.App.DatePickerDialog.DateSetEventArgs> DateSet => System.Reactive.Linq.Observable.FromEvent<global::System.EventHandler<global::Android.App.DatePickerDialog.DateSetEventArgs>, global::Android.App.DatePickerDialog.DateSetEventArgs>(
            eventHandler =>
            {
                // Discards the dialog sender and passes only the date arguments on.
                return (sender, e) => eventHandler(e);
            },
            x => _data.DateSet += x,
            x => _data.DateSet -= x
        );

    }

}
