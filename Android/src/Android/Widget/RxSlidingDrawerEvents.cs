/*
 * Turns the SlidingDrawer open, close and scroll events into observables, layered on the
 * view-group wrapper. The class is marked obsolete, so callers get a compiler warning when they
 * use it.
 */
using System;
using System.Reactive.Linq;
using Android.Runtime;
using Android.Views;

namespace Android.Widget
{
    /// <summary>
    /// Obsolete without an error flag makes use of the class a warning, not a build error.
    /// </summary>
    [Obsolete("This class is obsoleted in this android platform")]
    [Preserve(AllMembers = true)]
    public class RxSlidingDrawerEvents : RxViewGroupEvents
    {
        readonly SlidingDrawer _data;
        
        public RxSlidingDrawerEvents(SlidingDrawer data) : base(data)
        {
            _data = data;
        }

        /// <summary>
        /// These events use the non-generic EventHandler. The conversion lambda adapts the
        /// observer's Action&lt;EventArgs&gt; to that delegate and emits the EventArgs as raised,
        /// with no payload of its own.
        /// </summary>
        public IObservable<EventArgs> DrawerClose => Observable.FromEvent
            <EventHandler, EventArgs>(eventHandler =>
                (sender, e) => eventHandler(e), x => _data.DrawerClose += x, x => _data.DrawerClose -= x);

        public IObservable<EventArgs> DrawerOpen => Observable.FromEvent
            <EventHandler, EventArgs>(eventHandler =>
                (sender, e) => eventHandler(e), x => _data.DrawerOpen += x, x => _data.DrawerOpen -= x);

        public IObservable<EventArgs> ScrollEnded => Observable.FromEvent
            <EventHandler, EventArgs>(eventHandler =>
                (sender, e) => eventHandler(e), x => _data.ScrollEnded += x, x => _data.ScrollEnded -= x);

        public IObservable<EventArgs> ScrollStarted => Observable.FromEvent
            <EventHandler, EventArgs>(eventHandler =>
                (sender, e) => eventHandler(e), x => _data.ScrollStarted += x, x => _data.ScrollStarted -= x);

    }
}
