/*
 * Exposes the VideoView playback lifecycle (prepared, info, error, completion) as observables over
 * the inherited view observables. Error and info carry MediaPlayer args, while prepared and
 * completion emit bare EventArgs.
 */
using System;
using System.Reactive.Linq;
using Android.Media;
using Android.Runtime;
using Android.Views;
using Android.Widget;

namespace Android.Widget
{
    [Preserve(AllMembers = true)]
    public class RxVideoViewEvents : RxViewEvents
    {
        readonly VideoView _data;

        public RxVideoViewEvents(VideoView data)
            : base(data)
        {
            _data = data;
        }

        /// <summary>
        /// Completion is a non-generic EventHandler, so the emitted value is only the EventArgs the
        /// view raised.
        /// </summary>
        public IObservable<EventArgs> Completion => Observable.FromEvent
            <EventHandler, EventArgs>(eventHandler =>
                (sender, e) => eventHandler(e), x => _data.Completion += x, x => _data.Completion -= x);

        /// <summary>
        /// Emits the MediaPlayer error args as a normal value, not as an OnError signal, so the
        /// sequence keeps running after a playback error.
        /// </summary>
        public IObservable<MediaPlayer.ErrorEventArgs> Error => Observable.FromEvent
            <EventHandler<MediaPlayer.ErrorEventArgs>, MediaPlayer.ErrorEventArgs>(eventHandler =>
                (sender, e) => eventHandler(e), x => _data.Error += x, x => _data.Error -= x);

        public IObservable<MediaPlayer.InfoEventArgs> Info => Observable.FromEvent
            <EventHandler<MediaPlayer.InfoEventArgs>, MediaPlayer.InfoEventArgs>(eventHandler =>
                (sender, e) => eventHandler(e), x => _data.Info += x, x => _data.Info -= x);

        public IObservable<EventArgs> Prepared => Observable.FromEvent
            <EventHandler, EventArgs>(eventHandler =>
                (sender, e) => eventHandler(e), x => _data.Prepared += x, x => _data.Prepared -= x);
    }
}
