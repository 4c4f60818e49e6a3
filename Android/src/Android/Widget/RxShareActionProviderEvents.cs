/*
 * Adds the ShareTargetSelected observable to the ActionProvider wrapper and reuses its Visibility
 * observable through the base constructor.
 */
using System;
using System.Reactive.Linq;
using Android.Views;

namespace Android.Widget
{
    public class RxShareActionProviderEvents : RxActionProviderEvents
    {
        /// <summary>
        /// The base class keeps its ActionProvider field private, so this typed copy is what
        /// reaches ShareTargetSelected.
        /// </summary>
        readonly ShareActionProvider _data;

        public RxShareActionProviderEvents(ShareActionProvider data)
            : base(data)
        {
            _data = data;
        }

        public IObservable<ShareActionProvider.ShareTargetSelectedEventArgs> ShareTargetSelected => Observable.FromEvent
            <EventHandler<ShareActionProvider.ShareTargetSelectedEventArgs>, ShareActionProvider.ShareTargetSelectedEventArgs>(eventHandler =>
                (sender, e) => eventHandler(e), x => _data.ShareTargetSelected += x, x => _data.ShareTargetSelected -= x);

    }
}
