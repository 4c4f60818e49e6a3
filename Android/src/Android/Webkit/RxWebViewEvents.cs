/*
 * Adds a WebView Events() extension and exposes the Download, Find and Picture events as
 * observables. The wrapper passes the same WebView to RxViewGroupEvents, so the view-group
 * observables come with it.
 */
using System;
using System.Reactive.Linq;
using Android.Runtime;
using Android.Views;
using Android.Webkit;
using DownloadEventArgs = Android.Webkit.DownloadEventArgs;

namespace Android.Webkit
{
    public static class EventExtensions
    {
        public static RxWebViewEvents Events(this WebView item)
        {
            return new RxWebViewEvents(item);
        }
    }

    [Preserve(AllMembers = true)]
    public class RxWebViewEvents : RxViewGroupEvents
    {
        /// <summary>
        /// Typed as WebView so the lambdas can reach WebView-only events; the base constructor
        /// receives the same object as a view group.
        /// </summary>
        readonly WebView _data;
        
        public RxWebViewEvents(WebView data)
            : base(data)
        {
           _data = data;
        }

        /// <summary>
        /// Emits only the DownloadEventArgs. Disposing the subscription removes the handler again,
        /// so the WebView holds no handler for a finished subscriber.
        /// </summary>
        public IObservable<DownloadEventArgs> Download => Observable.FromEvent
            <EventHandler<DownloadEventArgs>, DownloadEventArgs>(eventHandler =>
                (sender, e) => eventHandler(e), x => _data.Download += x, x => _data.Download -= x);

        public IObservable<WebView.FindEventArgs> Find => Observable.FromEvent
            <EventHandler<WebView.FindEventArgs>, WebView.FindEventArgs>(eventHandler =>
                (sender, e) => eventHandler(e), x => _data.Find += x, x => _data.Find -= x);

        /// <summary>
        /// Picture follows the same pattern: one handler per subscription, with the sender
        /// discarded.
        /// </summary>
        public IObservable<WebView.PictureEventArgs> Picture => Observable.FromEvent
            <EventHandler<WebView.PictureEventArgs>, WebView.PictureEventArgs>(eventHandler =>
                (sender, e) => eventHandler(e), x => _data.Picture += x, x => _data.Picture -= x);
    }
}
