/*
 * Turns the Toolbar menu-item clicks and navigation-button clicks into observables on top of the
 * inherited view-group observables.
 */
using System;
using System.Reactive.Linq;
using Android.Views;

namespace Android.Widget
{
    public class RxToolbarEvents : RxViewGroupEvents
    {
        readonly Toolbar _data;

        public RxToolbarEvents(Toolbar data)
            : base(data)
        {
            _data = data;
        }

        public IObservable<Toolbar.MenuItemClickEventArgs> MenuItemClick => Observable.FromEvent
            <EventHandler<Toolbar.MenuItemClickEventArgs>, Toolbar.MenuItemClickEventArgs>(eventHandler =>
                (sender, e) => eventHandler(e), x => _data.MenuItemClick += x, x => _data.MenuItemClick -= x);

        /// <summary>
        /// NavigationOnClick is a non-generic EventHandler, so subscribers receive a plain
        /// EventArgs and must rely on the subscription itself to know the button was clicked.
        /// </summary>
        public  IObservable<EventArgs>  NavigationOnClick => Observable.FromEvent
            <EventHandler,EventArgs>(eventHandler =>
                (sender, e) => eventHandler(e), x => _data.NavigationOnClick += x, x => _data.NavigationOnClick -= x);
    }
}
