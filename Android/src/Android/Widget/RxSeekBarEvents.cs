/*
 * Turns the SeekBar progress and touch-tracking events into observables on top of the view
 * observables inherited from RxViewEvents. Progress changes and the start and stop of tracking
 * come out as separate sequences.
 */
using System;
using System.Reactive.Linq;
using Android.Views;

namespace Android.Widget
{
    public class RxSeekBarEvents : RxViewEvents
    {
        /// <summary>
        /// Typed copy of the SeekBar, kept so the lambdas can reach the seek-bar events.
        /// </summary>
        readonly SeekBar _data;

        public RxSeekBarEvents(SeekBar data)
            : base(data)
        {
            _data = data;
        }

        /// <summary>
        /// Subscribing attaches a forwarding handler, and disposing the subscription detaches it.
        /// </summary>
        public IObservable<SeekBar.ProgressChangedEventArgs> ProgressChanged => Observable.FromEvent
            <EventHandler<SeekBar.ProgressChangedEventArgs>, SeekBar.ProgressChangedEventArgs>(eventHandler =>
                (sender, e) => eventHandler(e), x => _data.ProgressChanged += x, x => _data.ProgressChanged -= x);

        public IObservable<SeekBar.StartTrackingTouchEventArgs> StartTrackingTouch => Observable.FromEvent
            <EventHandler<SeekBar.StartTrackingTouchEventArgs>, SeekBar.StartTrackingTouchEventArgs>(eventHandler =>
                (sender, e) => eventHandler(e), x => _data.StartTrackingTouch += x, x => _data.StartTrackingTouch -= x);

        public IObservable<SeekBar.StopTrackingTouchEventArgs> StopTrackingTouch => Observable.FromEvent
            <EventHandler<SeekBar.StopTrackingTouchEventArgs>, SeekBar.StopTrackingTouchEventArgs>(eventHandler =>
                (sender, e) => eventHandler(e), x => _data.StopTrackingTouch += x, x => _data.StopTrackingTouch -= x);

    }
}
