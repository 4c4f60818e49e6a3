/*
 * Exposes the ZoomButtonsController visibility and zoom events as observables. The class has no
 * base wrapper, because the controller is not a View, and it is marked obsolete with a warning
 * only.
 */
using System;
using System.Reactive.Linq;
using Android.Runtime;
using Android.Views;

namespace Android.Widget
{
    /// <summary>
    /// The false argument makes use of this class a compiler warning rather than a build error.
    /// </summary>
    [Obsolete("This class is obsoleted in this android platform", false)]
    [Preserve(AllMembers = true)]
    public class RxZoomButtonsControllerEvents
    {
        /// <summary>
        /// The controller instance whose events both observables attach to and detach from.
        /// </summary>
        readonly ZoomButtonsController _data;

        public RxZoomButtonsControllerEvents(ZoomButtonsController data)
        {
            _data = data;
        }

        public IObservable<ZoomButtonsController.VisibilityChangedEventArgs> VisibilityChanged => Observable.FromEvent
            <EventHandler<ZoomButtonsController.VisibilityChangedEventArgs>, ZoomButtonsController.VisibilityChangedEventArgs>(eventHandler =>
                (sender, e) => eventHandler(e), x => _data.VisibilityChanged += x, x => _data.VisibilityChanged -= x);

        /// <summary>
        /// Emits only the zoom args; each subscription adds its own handler, and disposing the
        /// subscription removes it.
        /// </summary>
        public IObservable<ZoomButtonsController.ZoomEventArgs> Zoom => Observable.FromEvent
            <EventHandler<ZoomButtonsController.ZoomEventArgs>, ZoomButtonsController.ZoomEventArgs>(eventHandler =>
                (sender, e) => eventHandler(e), x => _data.Zoom += x, x => _data.Zoom -= x);

    }
}
