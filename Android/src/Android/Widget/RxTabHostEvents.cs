/*
 * Exposes the TabHost TabChanged event as an observable, alongside the view-group observables
 * inherited through the base constructor.
 */
using System;
using System.Reactive.Linq;
using Android.Views;

namespace Android.Widget
{
    public class RxTabHostEvents : RxViewGroupEvents
    {
        readonly TabHost _data;

        public RxTabHostEvents(TabHost data)
            : base(data)
        {
            _data = data;
        }

        public IObservable<TabHost.TabChangeEventArgs> TabChanged => Observable.FromEvent
            <EventHandler<TabHost.TabChangeEventArgs>, TabHost.TabChangeEventArgs>(eventHandler =>
                (sender, e) => eventHandler(e), x => _data.TabChanged += x, x => _data.TabChanged -= x);

    }
}
